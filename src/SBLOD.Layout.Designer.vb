Partial Class SBLOD
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Button18 = New System.Windows.Forms.Button()
        Me.Button19 = New System.Windows.Forms.Button()
        Me.Button20 = New System.Windows.Forms.Button()
        Me.Button44 = New System.Windows.Forms.Button()
        Me.Button43 = New System.Windows.Forms.Button()
        Me.Button61 = New System.Windows.Forms.Button()
        Me.LB1 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TB1 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CB1 = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TB2 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TB3 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TB4 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TB5 = New System.Windows.Forms.TextBox()
        Me.btn26 = New System.Windows.Forms.Button()
        Me.BtnDeleteLastReceipt = New System.Windows.Forms.Button()
        Me.DgvSilent = New System.Windows.Forms.DataGridView()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TB6 = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.CB2 = New System.Windows.Forms.ComboBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.TB7 = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.TB8 = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.CB5 = New System.Windows.Forms.ComboBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.TB9 = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.TB10 = New System.Windows.Forms.TextBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.TB11 = New System.Windows.Forms.TextBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.TB12 = New System.Windows.Forms.TextBox()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.DgvDPB = New System.Windows.Forms.DataGridView()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.TB13 = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.CB3 = New System.Windows.Forms.ComboBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.TB14 = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.TB15 = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.CB6 = New System.Windows.Forms.ComboBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.TB16 = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.TB17 = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.TB18 = New System.Windows.Forms.TextBox()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.TB19 = New System.Windows.Forms.TextBox()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.DgvName = New System.Windows.Forms.DataGridView()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TB20 = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TB21 = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TB22 = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.CB7 = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TB23 = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TB24 = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TB25 = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.CB8 = New System.Windows.Forms.ComboBox()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.TB27 = New System.Windows.Forms.TextBox()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.TB28 = New System.Windows.Forms.TextBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.DgvTransfer = New System.Windows.Forms.DataGridView()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.TB31 = New System.Windows.Forms.TextBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.CB4 = New System.Windows.Forms.ComboBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.TB32 = New System.Windows.Forms.TextBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.TB33 = New System.Windows.Forms.TextBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.CB9 = New System.Windows.Forms.ComboBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.CB10 = New System.Windows.Forms.ComboBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.TB34 = New System.Windows.Forms.TextBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.TB35 = New System.Windows.Forms.TextBox()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.TB36 = New System.Windows.Forms.TextBox()
        Me.Button15 = New System.Windows.Forms.Button()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.DgvFreeze = New System.Windows.Forms.DataGridView()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.TBDate11 = New System.Windows.Forms.TextBox()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Button17 = New System.Windows.Forms.Button()
        Me.DgvAll = New System.Windows.Forms.DataGridView()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.GroupBox13 = New System.Windows.Forms.GroupBox()
        Me.Labsilent = New System.Windows.Forms.Label()
        Me.Button23 = New System.Windows.Forms.Button()
        Me.DgvSilent1 = New System.Windows.Forms.DataGridView()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.Labdpb = New System.Windows.Forms.Label()
        Me.Button21 = New System.Windows.Forms.Button()
        Me.DgvDPB1 = New System.Windows.Forms.DataGridView()
        Me.GroupBox12 = New System.Windows.Forms.GroupBox()
        Me.Button22 = New System.Windows.Forms.Button()
        Me.DgvName1 = New System.Windows.Forms.DataGridView()
        Me.GroupBox17 = New System.Windows.Forms.GroupBox()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.DgvTransfer1 = New System.Windows.Forms.DataGridView()
        Me.GroupBox16 = New System.Windows.Forms.GroupBox()
        Me.Labfreeze = New System.Windows.Forms.Label()
        Me.Button35 = New System.Windows.Forms.Button()
        Me.DgvFreeze1 = New System.Windows.Forms.DataGridView()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.Button36 = New System.Windows.Forms.Button()
        Me.Button42 = New System.Windows.Forms.Button()
        Me.GroupBox18 = New System.Windows.Forms.GroupBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.TBB6 = New System.Windows.Forms.TextBox()
        Me.Label91 = New System.Windows.Forms.Label()
        Me.CBB1 = New System.Windows.Forms.ComboBox()
        Me.Label92 = New System.Windows.Forms.Label()
        Me.TBB7 = New System.Windows.Forms.TextBox()
        Me.Label96 = New System.Windows.Forms.Label()
        Me.TBB8 = New System.Windows.Forms.TextBox()
        Me.Label99 = New System.Windows.Forms.Label()
        Me.CBB2 = New System.Windows.Forms.ComboBox()
        Me.Button31 = New System.Windows.Forms.Button()
        Me.Button30 = New System.Windows.Forms.Button()
        Me.Button24 = New System.Windows.Forms.Button()
        Me.DataGridView3 = New System.Windows.Forms.DataGridView()
        Me.GroupBox19 = New System.Windows.Forms.GroupBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.TBB1 = New System.Windows.Forms.TextBox()
        Me.Label90 = New System.Windows.Forms.Label()
        Me.TBB2 = New System.Windows.Forms.TextBox()
        Me.Label104 = New System.Windows.Forms.Label()
        Me.TBB3 = New System.Windows.Forms.TextBox()
        Me.Label105 = New System.Windows.Forms.Label()
        Me.TBB4 = New System.Windows.Forms.TextBox()
        Me.Label106 = New System.Windows.Forms.Label()
        Me.TBB5 = New System.Windows.Forms.TextBox()
        Me.Button34 = New System.Windows.Forms.Button()
        Me.DgvAtm1 = New System.Windows.Forms.DataGridView()
        Me.GroupBox21 = New System.Windows.Forms.GroupBox()
        Me.Button48 = New System.Windows.Forms.Button()
        Me.Button60 = New System.Windows.Forms.Button()
        Me.GroupBox23 = New System.Windows.Forms.GroupBox()
        Me.Label128 = New System.Windows.Forms.Label()
        Me.tbb11 = New System.Windows.Forms.TextBox()
        Me.Label129 = New System.Windows.Forms.Label()
        Me.tbb12 = New System.Windows.Forms.TextBox()
        Me.Label130 = New System.Windows.Forms.Label()
        Me.tbb13 = New System.Windows.Forms.TextBox()
        Me.Label131 = New System.Windows.Forms.Label()
        Me.tbb14 = New System.Windows.Forms.TextBox()
        Me.Label132 = New System.Windows.Forms.Label()
        Me.tbb15 = New System.Windows.Forms.TextBox()
        Me.Label127 = New System.Windows.Forms.Label()
        Me.cbb11 = New System.Windows.Forms.ComboBox()
        Me.Button47 = New System.Windows.Forms.Button()
        Me.dgvCqmaster = New System.Windows.Forms.DataGridView()
        Me.GroupBox22 = New System.Windows.Forms.GroupBox()
        Me.Label93 = New System.Windows.Forms.Label()
        Me.tbb16 = New System.Windows.Forms.TextBox()
        Me.Label94 = New System.Windows.Forms.Label()
        Me.cbb12 = New System.Windows.Forms.ComboBox()
        Me.Label95 = New System.Windows.Forms.Label()
        Me.tbb17 = New System.Windows.Forms.TextBox()
        Me.Button45 = New System.Windows.Forms.Button()
        Me.Button32 = New System.Windows.Forms.Button()
        Me.dgvCqreg = New System.Windows.Forms.DataGridView()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.DgvSilent, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox5.SuspendLayout()
        CType(Me.DgvDPB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox6.SuspendLayout()
        CType(Me.DgvName, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        CType(Me.DgvTransfer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox8.SuspendLayout()
        CType(Me.DgvFreeze, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        CType(Me.DgvAll, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox13.SuspendLayout()
        CType(Me.DgvSilent1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox10.SuspendLayout()
        CType(Me.DgvDPB1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox12.SuspendLayout()
        CType(Me.DgvName1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox17.SuspendLayout()
        CType(Me.DgvTransfer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox16.SuspendLayout()
        CType(Me.DgvFreeze1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox11.SuspendLayout()
        Me.GroupBox18.SuspendLayout()
        CType(Me.DataGridView3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox19.SuspendLayout()
        CType(Me.DgvAtm1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox21.SuspendLayout()
        Me.GroupBox23.SuspendLayout()
        CType(Me.dgvCqmaster, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox22.SuspendLayout()
        CType(Me.dgvCqreg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button18
        '
        Me.Button18.Location = New System.Drawing.Point(12, 10)
        Me.Button18.Name = "Button18"
        Me.Button18.Size = New System.Drawing.Size(170, 40)
        Me.Button18.TabIndex = 0
        Me.Button18.Text = "SB LOD Entry"
        '
        'Button19
        '
        Me.Button19.Location = New System.Drawing.Point(190, 10)
        Me.Button19.Name = "Button19"
        Me.Button19.Size = New System.Drawing.Size(170, 40)
        Me.Button19.TabIndex = 1
        Me.Button19.Text = "Daily List"
        '
        'Button20
        '
        Me.Button20.Location = New System.Drawing.Point(368, 10)
        Me.Button20.Name = "Button20"
        Me.Button20.Size = New System.Drawing.Size(170, 40)
        Me.Button20.TabIndex = 2
        Me.Button20.Text = "SB Registers"
        '
        'Button44
        '
        Me.Button44.Location = New System.Drawing.Point(546, 10)
        Me.Button44.Name = "Button44"
        Me.Button44.Size = New System.Drawing.Size(170, 40)
        Me.Button44.TabIndex = 3
        Me.Button44.Text = "ATM Kit Stock"
        '
        'Button43
        '
        Me.Button43.Location = New System.Drawing.Point(724, 10)
        Me.Button43.Name = "Button43"
        Me.Button43.Size = New System.Drawing.Size(170, 40)
        Me.Button43.TabIndex = 4
        Me.Button43.Text = "Cheque Book Stock"
        '
        'Button61
        '
        Me.Button61.Location = New System.Drawing.Point(902, 10)
        Me.Button61.Name = "Button61"
        Me.Button61.Size = New System.Drawing.Size(170, 40)
        Me.Button61.TabIndex = 5
        Me.Button61.Text = "Other Registers"
        '
        'LB1
        '
        Me.LB1.AutoSize = True
        Me.LB1.BackColor = System.Drawing.Color.Red
        Me.LB1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LB1.ForeColor = System.Drawing.Color.White
        Me.LB1.Location = New System.Drawing.Point(1090, 20)
        Me.LB1.Name = "LB1"
        Me.LB1.Text = "Please Wait... Exporting Data..."
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.GroupBox5)
        Me.GroupBox1.Controls.Add(Me.GroupBox6)
        Me.GroupBox1.Controls.Add(Me.GroupBox4)
        Me.GroupBox1.Controls.Add(Me.GroupBox8)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 60)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1300, 2070)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.Text = "SB LOD Entry"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.TB1)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.CB1)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.TB2)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.TB3)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.TB4)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.TB5)
        Me.GroupBox2.Controls.Add(Me.btn26)
        Me.GroupBox2.Controls.Add(Me.BtnDeleteLastReceipt)
        Me.GroupBox2.Controls.Add(Me.DgvSilent)
        Me.GroupBox2.Location = New System.Drawing.Point(10, 20)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1280, 400)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.Text = "Silent Account Revival"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Entry Date (DD-MM-YYYY)"
        '
        'TB1
        '
        Me.TB1.Location = New System.Drawing.Point(15, 40)
        Me.TB1.Name = "TB1"
        Me.TB1.Size = New System.Drawing.Size(240, 23)
        Me.TB1.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(270, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Name of Office"
        '
        'CB1
        '
        Me.CB1.Location = New System.Drawing.Point(270, 40)
        Me.CB1.Name = "CB1"
        Me.CB1.Size = New System.Drawing.Size(240, 23)
        Me.CB1.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(525, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Date of Receipt of Application"
        '
        'TB2
        '
        Me.TB2.Location = New System.Drawing.Point(525, 40)
        Me.TB2.Name = "TB2"
        Me.TB2.Size = New System.Drawing.Size(240, 23)
        Me.TB2.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(780, 22)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "Account No"
        '
        'TB3
        '
        Me.TB3.Location = New System.Drawing.Point(780, 40)
        Me.TB3.Name = "TB3"
        Me.TB3.Size = New System.Drawing.Size(240, 23)
        Me.TB3.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(15, 72)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "Date sent to HO"
        '
        'TB4
        '
        Me.TB4.Location = New System.Drawing.Point(15, 90)
        Me.TB4.Name = "TB4"
        Me.TB4.Size = New System.Drawing.Size(240, 23)
        Me.TB4.TabIndex = 4
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(270, 72)
        Me.Label6.Name = "Label6"
        Me.Label6.Text = "Enclosures"
        '
        'TB5
        '
        Me.TB5.Location = New System.Drawing.Point(270, 90)
        Me.TB5.Name = "TB5"
        Me.TB5.Size = New System.Drawing.Size(240, 23)
        Me.TB5.TabIndex = 5
        '
        'btn26
        '
        Me.btn26.Location = New System.Drawing.Point(1040, 38)
        Me.btn26.Name = "btn26"
        Me.btn26.Size = New System.Drawing.Size(225, 36)
        Me.btn26.TabIndex = 6
        Me.btn26.Text = "Save"
        '
        'BtnDeleteLastReceipt
        '
        Me.BtnDeleteLastReceipt.Location = New System.Drawing.Point(1040, 84)
        Me.BtnDeleteLastReceipt.Name = "BtnDeleteLastReceipt"
        Me.BtnDeleteLastReceipt.Size = New System.Drawing.Size(225, 36)
        Me.BtnDeleteLastReceipt.TabIndex = 7
        Me.BtnDeleteLastReceipt.Text = "Delete Selected Entry"
        '
        'DgvSilent
        '
        Me.DgvSilent.AllowUserToAddRows = False
        Me.DgvSilent.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DgvSilent.Location = New System.Drawing.Point(15, 175)
        Me.DgvSilent.Name = "DgvSilent"
        Me.DgvSilent.Size = New System.Drawing.Size(1250, 210)
        Me.DgvSilent.TabIndex = 8
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Label16)
        Me.GroupBox5.Controls.Add(Me.TB6)
        Me.GroupBox5.Controls.Add(Me.Label17)
        Me.GroupBox5.Controls.Add(Me.CB2)
        Me.GroupBox5.Controls.Add(Me.Label18)
        Me.GroupBox5.Controls.Add(Me.TB7)
        Me.GroupBox5.Controls.Add(Me.Label19)
        Me.GroupBox5.Controls.Add(Me.TB8)
        Me.GroupBox5.Controls.Add(Me.Label20)
        Me.GroupBox5.Controls.Add(Me.CB5)
        Me.GroupBox5.Controls.Add(Me.Label22)
        Me.GroupBox5.Controls.Add(Me.TB9)
        Me.GroupBox5.Controls.Add(Me.Label23)
        Me.GroupBox5.Controls.Add(Me.TB10)
        Me.GroupBox5.Controls.Add(Me.Label49)
        Me.GroupBox5.Controls.Add(Me.TB11)
        Me.GroupBox5.Controls.Add(Me.Label50)
        Me.GroupBox5.Controls.Add(Me.TB12)
        Me.GroupBox5.Controls.Add(Me.Button6)
        Me.GroupBox5.Controls.Add(Me.Button5)
        Me.GroupBox5.Controls.Add(Me.DgvDPB)
        Me.GroupBox5.Location = New System.Drawing.Point(10, 430)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(1280, 400)
        Me.GroupBox5.TabIndex = 1
        Me.GroupBox5.Text = "Duplicate Passbook (DPB)"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(15, 22)
        Me.Label16.Name = "Label16"
        Me.Label16.Text = "Entry Date (DD-MM-YYYY)"
        '
        'TB6
        '
        Me.TB6.Location = New System.Drawing.Point(15, 40)
        Me.TB6.Name = "TB6"
        Me.TB6.Size = New System.Drawing.Size(240, 23)
        Me.TB6.TabIndex = 0
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(270, 22)
        Me.Label17.Name = "Label17"
        Me.Label17.Text = "Name of Office"
        '
        'CB2
        '
        Me.CB2.Location = New System.Drawing.Point(270, 40)
        Me.CB2.Name = "CB2"
        Me.CB2.Size = New System.Drawing.Size(240, 23)
        Me.CB2.TabIndex = 1
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(525, 22)
        Me.Label18.Name = "Label18"
        Me.Label18.Text = "Date of Receipt of Application"
        '
        'TB7
        '
        Me.TB7.Location = New System.Drawing.Point(525, 40)
        Me.TB7.Name = "TB7"
        Me.TB7.Size = New System.Drawing.Size(240, 23)
        Me.TB7.TabIndex = 2
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(780, 22)
        Me.Label19.Name = "Label19"
        Me.Label19.Text = "Account No"
        '
        'TB8
        '
        Me.TB8.Location = New System.Drawing.Point(780, 40)
        Me.TB8.Name = "TB8"
        Me.TB8.Size = New System.Drawing.Size(240, 23)
        Me.TB8.TabIndex = 3
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(15, 72)
        Me.Label20.Name = "Label20"
        Me.Label20.Text = "Account Type"
        '
        'CB5
        '
        Me.CB5.Location = New System.Drawing.Point(15, 90)
        Me.CB5.Name = "CB5"
        Me.CB5.Size = New System.Drawing.Size(240, 23)
        Me.CB5.TabIndex = 4
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(270, 72)
        Me.Label22.Name = "Label22"
        Me.Label22.Text = "Name of the Depositor"
        '
        'TB9
        '
        Me.TB9.Location = New System.Drawing.Point(270, 90)
        Me.TB9.Name = "TB9"
        Me.TB9.Size = New System.Drawing.Size(240, 23)
        Me.TB9.TabIndex = 5
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(525, 72)
        Me.Label23.Name = "Label23"
        Me.Label23.Text = "Date sent to HO"
        '
        'TB10
        '
        Me.TB10.Location = New System.Drawing.Point(525, 90)
        Me.TB10.Name = "TB10"
        Me.TB10.Size = New System.Drawing.Size(240, 23)
        Me.TB10.TabIndex = 6
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(780, 72)
        Me.Label49.Name = "Label49"
        Me.Label49.Text = "Fee details"
        '
        'TB11
        '
        Me.TB11.Location = New System.Drawing.Point(780, 90)
        Me.TB11.Name = "TB11"
        Me.TB11.Size = New System.Drawing.Size(240, 23)
        Me.TB11.TabIndex = 7
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(15, 122)
        Me.Label50.Name = "Label50"
        Me.Label50.Text = "Enclosures"
        '
        'TB12
        '
        Me.TB12.Location = New System.Drawing.Point(15, 140)
        Me.TB12.Name = "TB12"
        Me.TB12.Size = New System.Drawing.Size(240, 23)
        Me.TB12.TabIndex = 8
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(1040, 38)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(225, 36)
        Me.Button6.TabIndex = 9
        Me.Button6.Text = "Save"
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(1040, 84)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(225, 36)
        Me.Button5.TabIndex = 10
        Me.Button5.Text = "Delete Selected Entry"
        '
        'DgvDPB
        '
        Me.DgvDPB.AllowUserToAddRows = False
        Me.DgvDPB.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DgvDPB.Location = New System.Drawing.Point(15, 175)
        Me.DgvDPB.Name = "DgvDPB"
        Me.DgvDPB.Size = New System.Drawing.Size(1250, 210)
        Me.DgvDPB.TabIndex = 11
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Label24)
        Me.GroupBox6.Controls.Add(Me.TB13)
        Me.GroupBox6.Controls.Add(Me.Label25)
        Me.GroupBox6.Controls.Add(Me.CB3)
        Me.GroupBox6.Controls.Add(Me.Label27)
        Me.GroupBox6.Controls.Add(Me.TB14)
        Me.GroupBox6.Controls.Add(Me.Label28)
        Me.GroupBox6.Controls.Add(Me.TB15)
        Me.GroupBox6.Controls.Add(Me.Label29)
        Me.GroupBox6.Controls.Add(Me.CB6)
        Me.GroupBox6.Controls.Add(Me.Label30)
        Me.GroupBox6.Controls.Add(Me.TB16)
        Me.GroupBox6.Controls.Add(Me.Label31)
        Me.GroupBox6.Controls.Add(Me.TB17)
        Me.GroupBox6.Controls.Add(Me.Label32)
        Me.GroupBox6.Controls.Add(Me.TB18)
        Me.GroupBox6.Controls.Add(Me.Label59)
        Me.GroupBox6.Controls.Add(Me.TB19)
        Me.GroupBox6.Controls.Add(Me.Button9)
        Me.GroupBox6.Controls.Add(Me.Button8)
        Me.GroupBox6.Controls.Add(Me.DgvName)
        Me.GroupBox6.Location = New System.Drawing.Point(10, 840)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(1280, 400)
        Me.GroupBox6.TabIndex = 2
        Me.GroupBox6.Text = "Name Change"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(15, 22)
        Me.Label24.Name = "Label24"
        Me.Label24.Text = "Date (DD-MM-YYYY)"
        '
        'TB13
        '
        Me.TB13.Location = New System.Drawing.Point(15, 40)
        Me.TB13.Name = "TB13"
        Me.TB13.Size = New System.Drawing.Size(240, 23)
        Me.TB13.TabIndex = 0
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(270, 22)
        Me.Label25.Name = "Label25"
        Me.Label25.Text = "Name of the Office"
        '
        'CB3
        '
        Me.CB3.Location = New System.Drawing.Point(270, 40)
        Me.CB3.Name = "CB3"
        Me.CB3.Size = New System.Drawing.Size(240, 23)
        Me.CB3.TabIndex = 1
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(525, 22)
        Me.Label27.Name = "Label27"
        Me.Label27.Text = "Date of Receipt of Application"
        '
        'TB14
        '
        Me.TB14.Location = New System.Drawing.Point(525, 40)
        Me.TB14.Name = "TB14"
        Me.TB14.Size = New System.Drawing.Size(240, 23)
        Me.TB14.TabIndex = 2
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(780, 22)
        Me.Label28.Name = "Label28"
        Me.Label28.Text = "Account number"
        '
        'TB15
        '
        Me.TB15.Location = New System.Drawing.Point(780, 40)
        Me.TB15.Name = "TB15"
        Me.TB15.Size = New System.Drawing.Size(240, 23)
        Me.TB15.TabIndex = 3
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(15, 72)
        Me.Label29.Name = "Label29"
        Me.Label29.Text = "Scheme"
        '
        'CB6
        '
        Me.CB6.Location = New System.Drawing.Point(15, 90)
        Me.CB6.Name = "CB6"
        Me.CB6.Size = New System.Drawing.Size(240, 23)
        Me.CB6.TabIndex = 4
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(270, 72)
        Me.Label30.Name = "Label30"
        Me.Label30.Text = "Old Name"
        '
        'TB16
        '
        Me.TB16.Location = New System.Drawing.Point(270, 90)
        Me.TB16.Name = "TB16"
        Me.TB16.Size = New System.Drawing.Size(240, 23)
        Me.TB16.TabIndex = 5
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(525, 72)
        Me.Label31.Name = "Label31"
        Me.Label31.Text = "New Name"
        '
        'TB17
        '
        Me.TB17.Location = New System.Drawing.Point(525, 90)
        Me.TB17.Name = "TB17"
        Me.TB17.Size = New System.Drawing.Size(240, 23)
        Me.TB17.TabIndex = 6
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(780, 72)
        Me.Label32.Name = "Label32"
        Me.Label32.Text = "Sent to HO on"
        '
        'TB18
        '
        Me.TB18.Location = New System.Drawing.Point(780, 90)
        Me.TB18.Name = "TB18"
        Me.TB18.Size = New System.Drawing.Size(240, 23)
        Me.TB18.TabIndex = 7
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Location = New System.Drawing.Point(15, 122)
        Me.Label59.Name = "Label59"
        Me.Label59.Text = "Enclosures"
        '
        'TB19
        '
        Me.TB19.Location = New System.Drawing.Point(15, 140)
        Me.TB19.Name = "TB19"
        Me.TB19.Size = New System.Drawing.Size(240, 23)
        Me.TB19.TabIndex = 8
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(1040, 38)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(225, 36)
        Me.Button9.TabIndex = 9
        Me.Button9.Text = "Save"
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(1040, 84)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(225, 36)
        Me.Button8.TabIndex = 10
        Me.Button8.Text = "Delete Selected Entry"
        '
        'DgvName
        '
        Me.DgvName.AllowUserToAddRows = False
        Me.DgvName.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DgvName.Location = New System.Drawing.Point(15, 175)
        Me.DgvName.Name = "DgvName"
        Me.DgvName.Size = New System.Drawing.Size(1250, 210)
        Me.DgvName.TabIndex = 11
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label7)
        Me.GroupBox4.Controls.Add(Me.TB20)
        Me.GroupBox4.Controls.Add(Me.Label8)
        Me.GroupBox4.Controls.Add(Me.TB21)
        Me.GroupBox4.Controls.Add(Me.Label10)
        Me.GroupBox4.Controls.Add(Me.TB22)
        Me.GroupBox4.Controls.Add(Me.Label11)
        Me.GroupBox4.Controls.Add(Me.CB7)
        Me.GroupBox4.Controls.Add(Me.Label12)
        Me.GroupBox4.Controls.Add(Me.TB23)
        Me.GroupBox4.Controls.Add(Me.Label13)
        Me.GroupBox4.Controls.Add(Me.TB24)
        Me.GroupBox4.Controls.Add(Me.Label15)
        Me.GroupBox4.Controls.Add(Me.TB25)
        Me.GroupBox4.Controls.Add(Me.Label21)
        Me.GroupBox4.Controls.Add(Me.CB8)
        Me.GroupBox4.Controls.Add(Me.Label53)
        Me.GroupBox4.Controls.Add(Me.TB27)
        Me.GroupBox4.Controls.Add(Me.Label54)
        Me.GroupBox4.Controls.Add(Me.TB28)
        Me.GroupBox4.Controls.Add(Me.Button2)
        Me.GroupBox4.Controls.Add(Me.Button1)
        Me.GroupBox4.Controls.Add(Me.DgvTransfer)
        Me.GroupBox4.Location = New System.Drawing.Point(10, 1250)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(1280, 400)
        Me.GroupBox4.TabIndex = 3
        Me.GroupBox4.Text = "Account Transfer"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(15, 22)
        Me.Label7.Name = "Label7"
        Me.Label7.Text = "Entry Date (DD-MM-YYYY)"
        '
        'TB20
        '
        Me.TB20.Location = New System.Drawing.Point(15, 40)
        Me.TB20.Name = "TB20"
        Me.TB20.Size = New System.Drawing.Size(240, 23)
        Me.TB20.TabIndex = 0
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(270, 22)
        Me.Label8.Name = "Label8"
        Me.Label8.Text = "Name of the Depositor"
        '
        'TB21
        '
        Me.TB21.Location = New System.Drawing.Point(270, 40)
        Me.TB21.Name = "TB21"
        Me.TB21.Size = New System.Drawing.Size(240, 23)
        Me.TB21.TabIndex = 1
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(525, 22)
        Me.Label10.Name = "Label10"
        Me.Label10.Text = "Account number"
        '
        'TB22
        '
        Me.TB22.Location = New System.Drawing.Point(525, 40)
        Me.TB22.Name = "TB22"
        Me.TB22.Size = New System.Drawing.Size(240, 23)
        Me.TB22.TabIndex = 2
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(780, 22)
        Me.Label11.Name = "Label11"
        Me.Label11.Text = "Scheme"
        '
        'CB7
        '
        Me.CB7.Location = New System.Drawing.Point(780, 40)
        Me.CB7.Name = "CB7"
        Me.CB7.Size = New System.Drawing.Size(240, 23)
        Me.CB7.TabIndex = 3
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(15, 72)
        Me.Label12.Name = "Label12"
        Me.Label12.Text = "Source SOL ID"
        '
        'TB23
        '
        Me.TB23.Location = New System.Drawing.Point(15, 90)
        Me.TB23.Name = "TB23"
        Me.TB23.Size = New System.Drawing.Size(240, 23)
        Me.TB23.TabIndex = 4
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(270, 72)
        Me.Label13.Name = "Label13"
        Me.Label13.Text = "Target SOL ID"
        '
        'TB24
        '
        Me.TB24.Location = New System.Drawing.Point(270, 90)
        Me.TB24.Name = "TB24"
        Me.TB24.Size = New System.Drawing.Size(240, 23)
        Me.TB24.TabIndex = 5
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(525, 72)
        Me.Label15.Name = "Label15"
        Me.Label15.Text = "Transfer Fee details"
        '
        'TB25
        '
        Me.TB25.Location = New System.Drawing.Point(525, 90)
        Me.TB25.Name = "TB25"
        Me.TB25.Size = New System.Drawing.Size(240, 23)
        Me.TB25.TabIndex = 6
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(780, 72)
        Me.Label21.Name = "Label21"
        Me.Label21.Text = "Type of Request (Inward/Outward)"
        '
        'CB8
        '
        Me.CB8.Location = New System.Drawing.Point(780, 90)
        Me.CB8.Name = "CB8"
        Me.CB8.Size = New System.Drawing.Size(240, 23)
        Me.CB8.TabIndex = 7
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(15, 122)
        Me.Label53.Name = "Label53"
        Me.Label53.Text = "Sent to / Received from HO on"
        '
        'TB27
        '
        Me.TB27.Location = New System.Drawing.Point(15, 140)
        Me.TB27.Name = "TB27"
        Me.TB27.Size = New System.Drawing.Size(240, 23)
        Me.TB27.TabIndex = 8
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(270, 122)
        Me.Label54.Name = "Label54"
        Me.Label54.Text = "Enclosures"
        '
        'TB28
        '
        Me.TB28.Location = New System.Drawing.Point(270, 140)
        Me.TB28.Name = "TB28"
        Me.TB28.Size = New System.Drawing.Size(240, 23)
        Me.TB28.TabIndex = 9
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(1040, 38)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(225, 36)
        Me.Button2.TabIndex = 10
        Me.Button2.Text = "Save"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(1040, 84)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(225, 36)
        Me.Button1.TabIndex = 11
        Me.Button1.Text = "Delete Selected Entry"
        '
        'DgvTransfer
        '
        Me.DgvTransfer.AllowUserToAddRows = False
        Me.DgvTransfer.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DgvTransfer.Location = New System.Drawing.Point(15, 175)
        Me.DgvTransfer.Name = "DgvTransfer"
        Me.DgvTransfer.Size = New System.Drawing.Size(1250, 210)
        Me.DgvTransfer.TabIndex = 12
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.Label26)
        Me.GroupBox8.Controls.Add(Me.TB31)
        Me.GroupBox8.Controls.Add(Me.Label41)
        Me.GroupBox8.Controls.Add(Me.CB4)
        Me.GroupBox8.Controls.Add(Me.Label42)
        Me.GroupBox8.Controls.Add(Me.TB32)
        Me.GroupBox8.Controls.Add(Me.Label44)
        Me.GroupBox8.Controls.Add(Me.TB33)
        Me.GroupBox8.Controls.Add(Me.Label45)
        Me.GroupBox8.Controls.Add(Me.CB9)
        Me.GroupBox8.Controls.Add(Me.Label46)
        Me.GroupBox8.Controls.Add(Me.CB10)
        Me.GroupBox8.Controls.Add(Me.Label47)
        Me.GroupBox8.Controls.Add(Me.TB34)
        Me.GroupBox8.Controls.Add(Me.Label48)
        Me.GroupBox8.Controls.Add(Me.TB35)
        Me.GroupBox8.Controls.Add(Me.Label62)
        Me.GroupBox8.Controls.Add(Me.TB36)
        Me.GroupBox8.Controls.Add(Me.Button15)
        Me.GroupBox8.Controls.Add(Me.Button14)
        Me.GroupBox8.Controls.Add(Me.DgvFreeze)
        Me.GroupBox8.Location = New System.Drawing.Point(10, 1660)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(1280, 400)
        Me.GroupBox8.TabIndex = 4
        Me.GroupBox8.Text = "Freeze / Unfreeze / Pledge"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(15, 22)
        Me.Label26.Name = "Label26"
        Me.Label26.Text = "Entry Date (DD-MM-YYYY)"
        '
        'TB31
        '
        Me.TB31.Location = New System.Drawing.Point(15, 40)
        Me.TB31.Name = "TB31"
        Me.TB31.Size = New System.Drawing.Size(240, 23)
        Me.TB31.TabIndex = 0
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(270, 22)
        Me.Label41.Name = "Label41"
        Me.Label41.Text = "Name of Office"
        '
        'CB4
        '
        Me.CB4.Location = New System.Drawing.Point(270, 40)
        Me.CB4.Name = "CB4"
        Me.CB4.Size = New System.Drawing.Size(240, 23)
        Me.CB4.TabIndex = 1
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(525, 22)
        Me.Label42.Name = "Label42"
        Me.Label42.Text = "Date of Receipt of Application"
        '
        'TB32
        '
        Me.TB32.Location = New System.Drawing.Point(525, 40)
        Me.TB32.Name = "TB32"
        Me.TB32.Size = New System.Drawing.Size(240, 23)
        Me.TB32.TabIndex = 2
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(780, 22)
        Me.Label44.Name = "Label44"
        Me.Label44.Text = "Account No"
        '
        'TB33
        '
        Me.TB33.Location = New System.Drawing.Point(780, 40)
        Me.TB33.Name = "TB33"
        Me.TB33.Size = New System.Drawing.Size(240, 23)
        Me.TB33.TabIndex = 3
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(15, 72)
        Me.Label45.Name = "Label45"
        Me.Label45.Text = "Account Type"
        '
        'CB9
        '
        Me.CB9.Location = New System.Drawing.Point(15, 90)
        Me.CB9.Name = "CB9"
        Me.CB9.Size = New System.Drawing.Size(240, 23)
        Me.CB9.TabIndex = 4
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(270, 72)
        Me.Label46.Name = "Label46"
        Me.Label46.Text = "Freeze or Unfreeze Type"
        '
        'CB10
        '
        Me.CB10.Location = New System.Drawing.Point(270, 90)
        Me.CB10.Name = "CB10"
        Me.CB10.Size = New System.Drawing.Size(240, 23)
        Me.CB10.TabIndex = 5
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(525, 72)
        Me.Label47.Name = "Label47"
        Me.Label47.Text = "Remarks"
        '
        'TB34
        '
        Me.TB34.Location = New System.Drawing.Point(525, 90)
        Me.TB34.Name = "TB34"
        Me.TB34.Size = New System.Drawing.Size(240, 23)
        Me.TB34.TabIndex = 6
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(780, 72)
        Me.Label48.Name = "Label48"
        Me.Label48.Text = "Sent to HO on"
        '
        'TB35
        '
        Me.TB35.Location = New System.Drawing.Point(780, 90)
        Me.TB35.Name = "TB35"
        Me.TB35.Size = New System.Drawing.Size(240, 23)
        Me.TB35.TabIndex = 7
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Location = New System.Drawing.Point(15, 122)
        Me.Label62.Name = "Label62"
        Me.Label62.Text = "Enclosures"
        '
        'TB36
        '
        Me.TB36.Location = New System.Drawing.Point(15, 140)
        Me.TB36.Name = "TB36"
        Me.TB36.Size = New System.Drawing.Size(240, 23)
        Me.TB36.TabIndex = 8
        '
        'Button15
        '
        Me.Button15.Location = New System.Drawing.Point(1040, 38)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(225, 36)
        Me.Button15.TabIndex = 9
        Me.Button15.Text = "Save"
        '
        'Button14
        '
        Me.Button14.Location = New System.Drawing.Point(1040, 84)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(225, 36)
        Me.Button14.TabIndex = 10
        Me.Button14.Text = "Delete Selected Entry"
        '
        'DgvFreeze
        '
        Me.DgvFreeze.AllowUserToAddRows = False
        Me.DgvFreeze.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DgvFreeze.Location = New System.Drawing.Point(15, 175)
        Me.DgvFreeze.Name = "DgvFreeze"
        Me.DgvFreeze.Size = New System.Drawing.Size(1250, 210)
        Me.DgvFreeze.TabIndex = 11
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.GroupBox7)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 60)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(1300, 760)
        Me.GroupBox3.TabIndex = 7
        Me.GroupBox3.Text = "Daily List of Documents"
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.Label36)
        Me.GroupBox7.Controls.Add(Me.TBDate11)
        Me.GroupBox7.Controls.Add(Me.Button12)
        Me.GroupBox7.Controls.Add(Me.Button17)
        Me.GroupBox7.Controls.Add(Me.DgvAll)
        Me.GroupBox7.Location = New System.Drawing.Point(10, 20)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(1280, 730)
        Me.GroupBox7.TabIndex = 0
        Me.GroupBox7.Text = "List of SB Documents for a Date"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(15, 25)
        Me.Label36.Name = "Label36"
        Me.Label36.Text = "Date (DD-MM-YYYY)"
        '
        'TBDate11
        '
        Me.TBDate11.Location = New System.Drawing.Point(15, 43)
        Me.TBDate11.Name = "TBDate11"
        Me.TBDate11.Size = New System.Drawing.Size(160, 23)
        Me.TBDate11.TabIndex = 0
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(190, 38)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(180, 32)
        Me.Button12.TabIndex = 1
        Me.Button12.Text = "Show List"
        '
        'Button17
        '
        Me.Button17.Location = New System.Drawing.Point(385, 38)
        Me.Button17.Name = "Button17"
        Me.Button17.Size = New System.Drawing.Size(200, 32)
        Me.Button17.TabIndex = 2
        Me.Button17.Text = "Export to Excel"
        '
        'DgvAll
        '
        Me.DgvAll.AllowUserToAddRows = False
        Me.DgvAll.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DgvAll.Location = New System.Drawing.Point(15, 85)
        Me.DgvAll.Name = "DgvAll"
        Me.DgvAll.Size = New System.Drawing.Size(1250, 630)
        Me.DgvAll.TabIndex = 3
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.GroupBox13)
        Me.GroupBox9.Controls.Add(Me.GroupBox10)
        Me.GroupBox9.Controls.Add(Me.GroupBox12)
        Me.GroupBox9.Controls.Add(Me.GroupBox17)
        Me.GroupBox9.Controls.Add(Me.GroupBox16)
        Me.GroupBox9.Location = New System.Drawing.Point(12, 60)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(1300, 1620)
        Me.GroupBox9.TabIndex = 8
        Me.GroupBox9.Text = "SB Registers"
        '
        'GroupBox13
        '
        Me.GroupBox13.Controls.Add(Me.Labsilent)
        Me.GroupBox13.Controls.Add(Me.Button23)
        Me.GroupBox13.Controls.Add(Me.DgvSilent1)
        Me.GroupBox13.Location = New System.Drawing.Point(10, 20)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(1280, 310)
        Me.GroupBox13.TabIndex = 0
        Me.GroupBox13.Text = "Silent Account Register"
        '
        'Labsilent
        '
        Me.Labsilent.AutoSize = True
        Me.Labsilent.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Labsilent.Location = New System.Drawing.Point(15, 25)
        Me.Labsilent.Name = "Labsilent"
        Me.Labsilent.Text = "No of Pending Records -"
        '
        'Button23
        '
        Me.Button23.Location = New System.Drawing.Point(1040, 16)
        Me.Button23.Name = "Button23"
        Me.Button23.Size = New System.Drawing.Size(225, 32)
        Me.Button23.TabIndex = 0
        Me.Button23.Text = "Export to Excel"
        '
        'DgvSilent1
        '
        Me.DgvSilent1.AllowUserToAddRows = False
        Me.DgvSilent1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DgvSilent1.Location = New System.Drawing.Point(15, 55)
        Me.DgvSilent1.Name = "DgvSilent1"
        Me.DgvSilent1.Size = New System.Drawing.Size(1250, 240)
        Me.DgvSilent1.TabIndex = 1
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.Labdpb)
        Me.GroupBox10.Controls.Add(Me.Button21)
        Me.GroupBox10.Controls.Add(Me.DgvDPB1)
        Me.GroupBox10.Location = New System.Drawing.Point(10, 340)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(1280, 310)
        Me.GroupBox10.TabIndex = 1
        Me.GroupBox10.Text = "DPB Register"
        '
        'Labdpb
        '
        Me.Labdpb.AutoSize = True
        Me.Labdpb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Labdpb.Location = New System.Drawing.Point(15, 25)
        Me.Labdpb.Name = "Labdpb"
        Me.Labdpb.Text = "No of Pending Records -"
        '
        'Button21
        '
        Me.Button21.Location = New System.Drawing.Point(1040, 16)
        Me.Button21.Name = "Button21"
        Me.Button21.Size = New System.Drawing.Size(225, 32)
        Me.Button21.TabIndex = 0
        Me.Button21.Text = "Export to Excel"
        '
        'DgvDPB1
        '
        Me.DgvDPB1.AllowUserToAddRows = False
        Me.DgvDPB1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DgvDPB1.Location = New System.Drawing.Point(15, 55)
        Me.DgvDPB1.Name = "DgvDPB1"
        Me.DgvDPB1.Size = New System.Drawing.Size(1250, 240)
        Me.DgvDPB1.TabIndex = 1
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.Button22)
        Me.GroupBox12.Controls.Add(Me.DgvName1)
        Me.GroupBox12.Location = New System.Drawing.Point(10, 660)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(1280, 310)
        Me.GroupBox12.TabIndex = 2
        Me.GroupBox12.Text = "Name Change Register"
        '
        'Button22
        '
        Me.Button22.Location = New System.Drawing.Point(1040, 16)
        Me.Button22.Name = "Button22"
        Me.Button22.Size = New System.Drawing.Size(225, 32)
        Me.Button22.TabIndex = 0
        Me.Button22.Text = "Export to Excel"
        '
        'DgvName1
        '
        Me.DgvName1.AllowUserToAddRows = False
        Me.DgvName1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DgvName1.Location = New System.Drawing.Point(15, 55)
        Me.DgvName1.Name = "DgvName1"
        Me.DgvName1.Size = New System.Drawing.Size(1250, 240)
        Me.DgvName1.TabIndex = 1
        '
        'GroupBox17
        '
        Me.GroupBox17.Controls.Add(Me.Button11)
        Me.GroupBox17.Controls.Add(Me.DgvTransfer1)
        Me.GroupBox17.Location = New System.Drawing.Point(10, 980)
        Me.GroupBox17.Name = "GroupBox17"
        Me.GroupBox17.Size = New System.Drawing.Size(1280, 310)
        Me.GroupBox17.TabIndex = 3
        Me.GroupBox17.Text = "Transfer Register"
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(1040, 16)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(225, 32)
        Me.Button11.TabIndex = 0
        Me.Button11.Text = "Export to Excel"
        '
        'DgvTransfer1
        '
        Me.DgvTransfer1.AllowUserToAddRows = False
        Me.DgvTransfer1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DgvTransfer1.Location = New System.Drawing.Point(15, 55)
        Me.DgvTransfer1.Name = "DgvTransfer1"
        Me.DgvTransfer1.Size = New System.Drawing.Size(1250, 240)
        Me.DgvTransfer1.TabIndex = 1
        '
        'GroupBox16
        '
        Me.GroupBox16.Controls.Add(Me.Labfreeze)
        Me.GroupBox16.Controls.Add(Me.Button35)
        Me.GroupBox16.Controls.Add(Me.DgvFreeze1)
        Me.GroupBox16.Location = New System.Drawing.Point(10, 1300)
        Me.GroupBox16.Name = "GroupBox16"
        Me.GroupBox16.Size = New System.Drawing.Size(1280, 310)
        Me.GroupBox16.TabIndex = 4
        Me.GroupBox16.Text = "Freeze/Unfreeze Register"
        '
        'Labfreeze
        '
        Me.Labfreeze.AutoSize = True
        Me.Labfreeze.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Labfreeze.Location = New System.Drawing.Point(15, 25)
        Me.Labfreeze.Name = "Labfreeze"
        Me.Labfreeze.Text = "No of Pending Records -"
        '
        'Button35
        '
        Me.Button35.Location = New System.Drawing.Point(1040, 16)
        Me.Button35.Name = "Button35"
        Me.Button35.Size = New System.Drawing.Size(225, 32)
        Me.Button35.TabIndex = 0
        Me.Button35.Text = "Export to Excel"
        '
        'DgvFreeze1
        '
        Me.DgvFreeze1.AllowUserToAddRows = False
        Me.DgvFreeze1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DgvFreeze1.Location = New System.Drawing.Point(15, 55)
        Me.DgvFreeze1.Name = "DgvFreeze1"
        Me.DgvFreeze1.Size = New System.Drawing.Size(1250, 240)
        Me.DgvFreeze1.TabIndex = 1
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.Button36)
        Me.GroupBox11.Controls.Add(Me.Button42)
        Me.GroupBox11.Controls.Add(Me.GroupBox18)
        Me.GroupBox11.Controls.Add(Me.GroupBox19)
        Me.GroupBox11.Location = New System.Drawing.Point(12, 60)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(1300, 760)
        Me.GroupBox11.TabIndex = 9
        Me.GroupBox11.Text = "ATM Kit Stock"
        '
        'Button36
        '
        Me.Button36.Location = New System.Drawing.Point(10, 18)
        Me.Button36.Name = "Button36"
        Me.Button36.Size = New System.Drawing.Size(250, 36)
        Me.Button36.TabIndex = 0
        Me.Button36.Text = "Kit Issue"
        '
        'Button42
        '
        Me.Button42.Location = New System.Drawing.Point(270, 18)
        Me.Button42.Name = "Button42"
        Me.Button42.Size = New System.Drawing.Size(250, 36)
        Me.Button42.TabIndex = 1
        Me.Button42.Text = "Kit Receipt"
        '
        'GroupBox18
        '
        Me.GroupBox18.Controls.Add(Me.Label40)
        Me.GroupBox18.Controls.Add(Me.TBB6)
        Me.GroupBox18.Controls.Add(Me.Label91)
        Me.GroupBox18.Controls.Add(Me.CBB1)
        Me.GroupBox18.Controls.Add(Me.Label92)
        Me.GroupBox18.Controls.Add(Me.TBB7)
        Me.GroupBox18.Controls.Add(Me.Label96)
        Me.GroupBox18.Controls.Add(Me.TBB8)
        Me.GroupBox18.Controls.Add(Me.Label99)
        Me.GroupBox18.Controls.Add(Me.CBB2)
        Me.GroupBox18.Controls.Add(Me.Button31)
        Me.GroupBox18.Controls.Add(Me.Button30)
        Me.GroupBox18.Controls.Add(Me.Button24)
        Me.GroupBox18.Controls.Add(Me.DataGridView3)
        Me.GroupBox18.Location = New System.Drawing.Point(0, 60)
        Me.GroupBox18.Name = "GroupBox18"
        Me.GroupBox18.Size = New System.Drawing.Size(1300, 700)
        Me.GroupBox18.TabIndex = 2
        Me.GroupBox18.Text = "ATM Kit Issue"
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(15, 25)
        Me.Label40.Name = "Label40"
        Me.Label40.Text = "Date of Issue (DD-MM-YYYY)"
        '
        'TBB6
        '
        Me.TBB6.Location = New System.Drawing.Point(15, 43)
        Me.TBB6.Name = "TBB6"
        Me.TBB6.Size = New System.Drawing.Size(195, 23)
        Me.TBB6.TabIndex = 0
        '
        'Label91
        '
        Me.Label91.AutoSize = True
        Me.Label91.Location = New System.Drawing.Point(220, 25)
        Me.Label91.Name = "Label91"
        Me.Label91.Text = "Kit No"
        '
        'CBB1
        '
        Me.CBB1.Location = New System.Drawing.Point(220, 43)
        Me.CBB1.Name = "CBB1"
        Me.CBB1.Size = New System.Drawing.Size(195, 23)
        Me.CBB1.TabIndex = 1
        '
        'Label92
        '
        Me.Label92.AutoSize = True
        Me.Label92.Location = New System.Drawing.Point(425, 25)
        Me.Label92.Name = "Label92"
        Me.Label92.Text = "Account No (10 or 12 digits)"
        '
        'TBB7
        '
        Me.TBB7.Location = New System.Drawing.Point(425, 43)
        Me.TBB7.Name = "TBB7"
        Me.TBB7.Size = New System.Drawing.Size(195, 23)
        Me.TBB7.TabIndex = 2
        '
        'Label96
        '
        Me.Label96.AutoSize = True
        Me.Label96.Location = New System.Drawing.Point(630, 25)
        Me.Label96.Name = "Label96"
        Me.Label96.Text = "CIF ID (9 digits)"
        '
        'TBB8
        '
        Me.TBB8.Location = New System.Drawing.Point(630, 43)
        Me.TBB8.Name = "TBB8"
        Me.TBB8.Size = New System.Drawing.Size(195, 23)
        Me.TBB8.TabIndex = 3
        '
        'Label99
        '
        Me.Label99.AutoSize = True
        Me.Label99.Location = New System.Drawing.Point(835, 25)
        Me.Label99.Name = "Label99"
        Me.Label99.Text = "Status"
        '
        'CBB2
        '
        Me.CBB2.Location = New System.Drawing.Point(835, 43)
        Me.CBB2.Name = "CBB2"
        Me.CBB2.Size = New System.Drawing.Size(195, 23)
        Me.CBB2.TabIndex = 4
        '
        'Button31
        '
        Me.Button31.Location = New System.Drawing.Point(1060, 20)
        Me.Button31.Name = "Button31"
        Me.Button31.Size = New System.Drawing.Size(225, 32)
        Me.Button31.TabIndex = 5
        Me.Button31.Text = "Save"
        '
        'Button30
        '
        Me.Button30.Location = New System.Drawing.Point(1060, 57)
        Me.Button30.Name = "Button30"
        Me.Button30.Size = New System.Drawing.Size(225, 32)
        Me.Button30.TabIndex = 6
        Me.Button30.Text = "Delete Last Issue Entry"
        '
        'Button24
        '
        Me.Button24.Location = New System.Drawing.Point(1060, 94)
        Me.Button24.Name = "Button24"
        Me.Button24.Size = New System.Drawing.Size(225, 32)
        Me.Button24.TabIndex = 7
        Me.Button24.Text = "Export Register to Excel"
        '
        'DataGridView3
        '
        Me.DataGridView3.AllowUserToAddRows = False
        Me.DataGridView3.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView3.Location = New System.Drawing.Point(15, 135)
        Me.DataGridView3.Name = "DataGridView3"
        Me.DataGridView3.Size = New System.Drawing.Size(1270, 550)
        Me.DataGridView3.TabIndex = 8
        '
        'GroupBox19
        '
        Me.GroupBox19.Controls.Add(Me.Label43)
        Me.GroupBox19.Controls.Add(Me.TBB1)
        Me.GroupBox19.Controls.Add(Me.Label90)
        Me.GroupBox19.Controls.Add(Me.TBB2)
        Me.GroupBox19.Controls.Add(Me.Label104)
        Me.GroupBox19.Controls.Add(Me.TBB3)
        Me.GroupBox19.Controls.Add(Me.Label105)
        Me.GroupBox19.Controls.Add(Me.TBB4)
        Me.GroupBox19.Controls.Add(Me.Label106)
        Me.GroupBox19.Controls.Add(Me.TBB5)
        Me.GroupBox19.Controls.Add(Me.Button34)
        Me.GroupBox19.Controls.Add(Me.DgvAtm1)
        Me.GroupBox19.Location = New System.Drawing.Point(0, 60)
        Me.GroupBox19.Name = "GroupBox19"
        Me.GroupBox19.Size = New System.Drawing.Size(1300, 700)
        Me.GroupBox19.TabIndex = 3
        Me.GroupBox19.Text = "ATM Kit Receipt"
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(15, 25)
        Me.Label43.Name = "Label43"
        Me.Label43.Text = "Date of Receipt (DD-MM-YYYY)"
        '
        'TBB1
        '
        Me.TBB1.Location = New System.Drawing.Point(15, 43)
        Me.TBB1.Name = "TBB1"
        Me.TBB1.Size = New System.Drawing.Size(195, 23)
        Me.TBB1.TabIndex = 0
        '
        'Label90
        '
        Me.Label90.AutoSize = True
        Me.Label90.Location = New System.Drawing.Point(220, 25)
        Me.Label90.Name = "Label90"
        Me.Label90.Text = "Invoice No"
        '
        'TBB2
        '
        Me.TBB2.Location = New System.Drawing.Point(220, 43)
        Me.TBB2.Name = "TBB2"
        Me.TBB2.Size = New System.Drawing.Size(195, 23)
        Me.TBB2.TabIndex = 1
        '
        'Label104
        '
        Me.Label104.AutoSize = True
        Me.Label104.Location = New System.Drawing.Point(425, 25)
        Me.Label104.Name = "Label104"
        Me.Label104.Text = "Received From"
        '
        'TBB3
        '
        Me.TBB3.Location = New System.Drawing.Point(425, 43)
        Me.TBB3.Name = "TBB3"
        Me.TBB3.Size = New System.Drawing.Size(195, 23)
        Me.TBB3.TabIndex = 2
        '
        'Label105
        '
        Me.Label105.AutoSize = True
        Me.Label105.Location = New System.Drawing.Point(630, 25)
        Me.Label105.Name = "Label105"
        Me.Label105.Text = "From Kit No"
        '
        'TBB4
        '
        Me.TBB4.Location = New System.Drawing.Point(630, 43)
        Me.TBB4.Name = "TBB4"
        Me.TBB4.Size = New System.Drawing.Size(195, 23)
        Me.TBB4.TabIndex = 3
        '
        'Label106
        '
        Me.Label106.AutoSize = True
        Me.Label106.Location = New System.Drawing.Point(835, 25)
        Me.Label106.Name = "Label106"
        Me.Label106.Text = "To Kit No"
        '
        'TBB5
        '
        Me.TBB5.Location = New System.Drawing.Point(835, 43)
        Me.TBB5.Name = "TBB5"
        Me.TBB5.Size = New System.Drawing.Size(195, 23)
        Me.TBB5.TabIndex = 4
        '
        'Button34
        '
        Me.Button34.Location = New System.Drawing.Point(1060, 20)
        Me.Button34.Name = "Button34"
        Me.Button34.Size = New System.Drawing.Size(225, 32)
        Me.Button34.TabIndex = 5
        Me.Button34.Text = "Save"
        '
        'DgvAtm1
        '
        Me.DgvAtm1.AllowUserToAddRows = False
        Me.DgvAtm1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DgvAtm1.Location = New System.Drawing.Point(15, 135)
        Me.DgvAtm1.Name = "DgvAtm1"
        Me.DgvAtm1.Size = New System.Drawing.Size(1270, 550)
        Me.DgvAtm1.TabIndex = 6
        '
        'GroupBox21
        '
        Me.GroupBox21.Controls.Add(Me.Button48)
        Me.GroupBox21.Controls.Add(Me.Button60)
        Me.GroupBox21.Controls.Add(Me.GroupBox23)
        Me.GroupBox21.Controls.Add(Me.GroupBox22)
        Me.GroupBox21.Location = New System.Drawing.Point(12, 60)
        Me.GroupBox21.Name = "GroupBox21"
        Me.GroupBox21.Size = New System.Drawing.Size(1300, 760)
        Me.GroupBox21.TabIndex = 10
        Me.GroupBox21.Text = "Cheque Book Stock"
        '
        'Button48
        '
        Me.Button48.Location = New System.Drawing.Point(10, 18)
        Me.Button48.Name = "Button48"
        Me.Button48.Size = New System.Drawing.Size(250, 36)
        Me.Button48.TabIndex = 0
        Me.Button48.Text = "Book Receipt"
        '
        'Button60
        '
        Me.Button60.Location = New System.Drawing.Point(270, 18)
        Me.Button60.Name = "Button60"
        Me.Button60.Size = New System.Drawing.Size(250, 36)
        Me.Button60.TabIndex = 1
        Me.Button60.Text = "Book Issue"
        '
        'GroupBox23
        '
        Me.GroupBox23.Controls.Add(Me.Label128)
        Me.GroupBox23.Controls.Add(Me.tbb11)
        Me.GroupBox23.Controls.Add(Me.Label129)
        Me.GroupBox23.Controls.Add(Me.tbb12)
        Me.GroupBox23.Controls.Add(Me.Label130)
        Me.GroupBox23.Controls.Add(Me.tbb13)
        Me.GroupBox23.Controls.Add(Me.Label131)
        Me.GroupBox23.Controls.Add(Me.tbb14)
        Me.GroupBox23.Controls.Add(Me.Label132)
        Me.GroupBox23.Controls.Add(Me.tbb15)
        Me.GroupBox23.Controls.Add(Me.Label127)
        Me.GroupBox23.Controls.Add(Me.cbb11)
        Me.GroupBox23.Controls.Add(Me.Button47)
        Me.GroupBox23.Controls.Add(Me.dgvCqmaster)
        Me.GroupBox23.Location = New System.Drawing.Point(0, 60)
        Me.GroupBox23.Name = "GroupBox23"
        Me.GroupBox23.Size = New System.Drawing.Size(1300, 700)
        Me.GroupBox23.TabIndex = 2
        Me.GroupBox23.Text = "Cheque Book Receipt"
        '
        'Label128
        '
        Me.Label128.AutoSize = True
        Me.Label128.Location = New System.Drawing.Point(15, 25)
        Me.Label128.Name = "Label128"
        Me.Label128.Text = "Date of Receipt (DD-MM-YYYY)"
        '
        'tbb11
        '
        Me.tbb11.Location = New System.Drawing.Point(15, 43)
        Me.tbb11.Name = "tbb11"
        Me.tbb11.Size = New System.Drawing.Size(200, 23)
        Me.tbb11.TabIndex = 0
        '
        'Label129
        '
        Me.Label129.AutoSize = True
        Me.Label129.Location = New System.Drawing.Point(225, 25)
        Me.Label129.Name = "Label129"
        Me.Label129.Text = "Invoice No"
        '
        'tbb12
        '
        Me.tbb12.Location = New System.Drawing.Point(225, 43)
        Me.tbb12.Name = "tbb12"
        Me.tbb12.Size = New System.Drawing.Size(150, 23)
        Me.tbb12.TabIndex = 1
        '
        'Label130
        '
        Me.Label130.AutoSize = True
        Me.Label130.Location = New System.Drawing.Point(385, 25)
        Me.Label130.Name = "Label130"
        Me.Label130.Text = "Received From"
        '
        'tbb13
        '
        Me.tbb13.Location = New System.Drawing.Point(385, 43)
        Me.tbb13.Name = "tbb13"
        Me.tbb13.Size = New System.Drawing.Size(190, 23)
        Me.tbb13.TabIndex = 2
        '
        'Label131
        '
        Me.Label131.AutoSize = True
        Me.Label131.Location = New System.Drawing.Point(585, 25)
        Me.Label131.Name = "Label131"
        Me.Label131.Text = "From Leaf No"
        '
        'tbb14
        '
        Me.tbb14.Location = New System.Drawing.Point(585, 43)
        Me.tbb14.Name = "tbb14"
        Me.tbb14.Size = New System.Drawing.Size(150, 23)
        Me.tbb14.TabIndex = 3
        '
        'Label132
        '
        Me.Label132.AutoSize = True
        Me.Label132.Location = New System.Drawing.Point(745, 25)
        Me.Label132.Name = "Label132"
        Me.Label132.Text = "To Leaf No"
        '
        'tbb15
        '
        Me.tbb15.Location = New System.Drawing.Point(745, 43)
        Me.tbb15.Name = "tbb15"
        Me.tbb15.Size = New System.Drawing.Size(150, 23)
        Me.tbb15.TabIndex = 4
        '
        'Label127
        '
        Me.Label127.AutoSize = True
        Me.Label127.Location = New System.Drawing.Point(905, 25)
        Me.Label127.Name = "Label127"
        Me.Label127.Text = "Leaves Per Book"
        '
        'cbb11
        '
        Me.cbb11.FormattingEnabled = True
        Me.cbb11.Items.AddRange(New Object() {"10", "20", "50"})
        Me.cbb11.Location = New System.Drawing.Point(905, 43)
        Me.cbb11.Name = "cbb11"
        Me.cbb11.Size = New System.Drawing.Size(120, 23)
        Me.cbb11.TabIndex = 5
        '
        'Button47
        '
        Me.Button47.Location = New System.Drawing.Point(1060, 20)
        Me.Button47.Name = "Button47"
        Me.Button47.Size = New System.Drawing.Size(225, 32)
        Me.Button47.TabIndex = 6
        Me.Button47.Text = "Save"
        '
        'dgvCqmaster
        '
        Me.dgvCqmaster.AllowUserToAddRows = False
        Me.dgvCqmaster.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvCqmaster.Location = New System.Drawing.Point(15, 135)
        Me.dgvCqmaster.Name = "dgvCqmaster"
        Me.dgvCqmaster.Size = New System.Drawing.Size(1270, 550)
        Me.dgvCqmaster.TabIndex = 7
        '
        'GroupBox22
        '
        Me.GroupBox22.Controls.Add(Me.Label93)
        Me.GroupBox22.Controls.Add(Me.tbb16)
        Me.GroupBox22.Controls.Add(Me.Label94)
        Me.GroupBox22.Controls.Add(Me.cbb12)
        Me.GroupBox22.Controls.Add(Me.Label95)
        Me.GroupBox22.Controls.Add(Me.tbb17)
        Me.GroupBox22.Controls.Add(Me.Button45)
        Me.GroupBox22.Controls.Add(Me.Button32)
        Me.GroupBox22.Controls.Add(Me.dgvCqreg)
        Me.GroupBox22.Location = New System.Drawing.Point(0, 60)
        Me.GroupBox22.Name = "GroupBox22"
        Me.GroupBox22.Size = New System.Drawing.Size(1300, 700)
        Me.GroupBox22.TabIndex = 3
        Me.GroupBox22.Text = "Cheque Book Issue"
        '
        'Label93
        '
        Me.Label93.AutoSize = True
        Me.Label93.Location = New System.Drawing.Point(15, 25)
        Me.Label93.Name = "Label93"
        Me.Label93.Text = "Date of Issue (DD-MM-YYYY)"
        '
        'tbb16
        '
        Me.tbb16.Location = New System.Drawing.Point(15, 43)
        Me.tbb16.Name = "tbb16"
        Me.tbb16.Size = New System.Drawing.Size(195, 23)
        Me.tbb16.TabIndex = 0
        '
        'Label94
        '
        Me.Label94.AutoSize = True
        Me.Label94.Location = New System.Drawing.Point(220, 25)
        Me.Label94.Name = "Label94"
        Me.Label94.Text = "Cheque Book"
        '
        'cbb12
        '
        Me.cbb12.Location = New System.Drawing.Point(220, 43)
        Me.cbb12.Name = "cbb12"
        Me.cbb12.Size = New System.Drawing.Size(195, 23)
        Me.cbb12.TabIndex = 1
        '
        'Label95
        '
        Me.Label95.AutoSize = True
        Me.Label95.Location = New System.Drawing.Point(425, 25)
        Me.Label95.Name = "Label95"
        Me.Label95.Text = "Account No (10 or 12 digits)"
        '
        'tbb17
        '
        Me.tbb17.Location = New System.Drawing.Point(425, 43)
        Me.tbb17.Name = "tbb17"
        Me.tbb17.Size = New System.Drawing.Size(195, 23)
        Me.tbb17.TabIndex = 2
        '
        'Button45
        '
        Me.Button45.Location = New System.Drawing.Point(1060, 20)
        Me.Button45.Name = "Button45"
        Me.Button45.Size = New System.Drawing.Size(225, 32)
        Me.Button45.TabIndex = 3
        Me.Button45.Text = "Save"
        '
        'Button32
        '
        Me.Button32.Location = New System.Drawing.Point(1060, 57)
        Me.Button32.Name = "Button32"
        Me.Button32.Size = New System.Drawing.Size(225, 32)
        Me.Button32.TabIndex = 4
        Me.Button32.Text = "Export ATM Register to Excel"
        '
        'dgvCqreg
        '
        Me.dgvCqreg.AllowUserToAddRows = False
        Me.dgvCqreg.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvCqreg.Location = New System.Drawing.Point(15, 135)
        Me.dgvCqreg.Name = "dgvCqreg"
        Me.dgvCqreg.Size = New System.Drawing.Size(1270, 550)
        Me.dgvCqreg.TabIndex = 5
        '
        'Panel2
        '
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1324, 861)
        Me.Panel2.TabIndex = 11
        '
        'SBLOD
        '
        Me.ClientSize = New System.Drawing.Size(1324, 861)
        Me.Controls.Add(Me.Button18)
        Me.Controls.Add(Me.Button19)
        Me.Controls.Add(Me.Button20)
        Me.Controls.Add(Me.Button44)
        Me.Controls.Add(Me.Button43)
        Me.Controls.Add(Me.Button61)
        Me.Controls.Add(Me.LB1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox9)
        Me.Controls.Add(Me.GroupBox11)
        Me.Controls.Add(Me.GroupBox21)
        Me.Controls.Add(Me.Panel2)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.Name = "SBLOD"
        Me.Text = "SB LOD and SB Registers"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.DgvSilent, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        CType(Me.DgvDPB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        CType(Me.DgvName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.DgvTransfer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        CType(Me.DgvFreeze, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        CType(Me.DgvAll, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox13.ResumeLayout(False)
        Me.GroupBox13.PerformLayout()
        CType(Me.DgvSilent1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        CType(Me.DgvDPB1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox12.ResumeLayout(False)
        CType(Me.DgvName1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox17.ResumeLayout(False)
        CType(Me.DgvTransfer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox16.ResumeLayout(False)
        Me.GroupBox16.PerformLayout()
        CType(Me.DgvFreeze1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox18.ResumeLayout(False)
        Me.GroupBox18.PerformLayout()
        CType(Me.DataGridView3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox19.ResumeLayout(False)
        Me.GroupBox19.PerformLayout()
        CType(Me.DgvAtm1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox21.ResumeLayout(False)
        Me.GroupBox23.ResumeLayout(False)
        Me.GroupBox23.PerformLayout()
        CType(Me.dgvCqmaster, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox22.ResumeLayout(False)
        Me.GroupBox22.PerformLayout()
        CType(Me.dgvCqreg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
