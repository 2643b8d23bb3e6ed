<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PBSize5A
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TBPH = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lb3 = New System.Windows.Forms.Label()
        Me.TBPY = New System.Windows.Forms.TextBox()
        Me.TBPX = New System.Windows.Forms.TextBox()
        Me.TBPR = New System.Windows.Forms.TextBox()
        Me.Lb2 = New System.Windows.Forms.Label()
        Me.lb1 = New System.Windows.Forms.Label()
        Me.TBPW = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lb1stat = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TBAT = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TBAH = New System.Windows.Forms.TextBox()
        Me.TBAW = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TBAL = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.BtnSave = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TBST = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.TBSH = New System.Windows.Forms.TextBox()
        Me.TBSW = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.TBSL = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.lb4 = New System.Windows.Forms.Label()
        Me.TBOT = New System.Windows.Forms.TextBox()
        Me.lb5 = New System.Windows.Forms.Label()
        Me.TBOH = New System.Windows.Forms.TextBox()
        Me.TBOW = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TBOL = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.TBSF = New System.Windows.Forms.TextBox()
        Me.TBAF = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TBOF = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GroupBox1.Controls.Add(Me.TBPH)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.lb3)
        Me.GroupBox1.Controls.Add(Me.TBPY)
        Me.GroupBox1.Controls.Add(Me.TBPX)
        Me.GroupBox1.Controls.Add(Me.TBPR)
        Me.GroupBox1.Controls.Add(Me.Lb2)
        Me.GroupBox1.Controls.Add(Me.lb1)
        Me.GroupBox1.Controls.Add(Me.TBPW)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.lb1stat)
        Me.GroupBox1.Location = New System.Drawing.Point(34, 93)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(227, 141)
        Me.GroupBox1.TabIndex = 24
        Me.GroupBox1.TabStop = False
        '
        'TBPH
        '
        Me.TBPH.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TBPH.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBPH.Location = New System.Drawing.Point(26, 92)
        Me.TBPH.Name = "TBPH"
        Me.TBPH.Size = New System.Drawing.Size(173, 33)
        Me.TBPH.TabIndex = 1
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(27, 76)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(153, 13)
        Me.Label9.TabIndex = 30
        Me.Label9.Text = "Enter Page height in millimetres"
        '
        'lb3
        '
        Me.lb3.AutoSize = True
        Me.lb3.Location = New System.Drawing.Point(71, 246)
        Me.lb3.Name = "lb3"
        Me.lb3.Size = New System.Drawing.Size(45, 13)
        Me.lb3.TabIndex = 35
        Me.lb3.Text = "Offset Y"
        '
        'TBPY
        '
        Me.TBPY.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TBPY.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBPY.Location = New System.Drawing.Point(26, 262)
        Me.TBPY.Name = "TBPY"
        Me.TBPY.Size = New System.Drawing.Size(173, 33)
        Me.TBPY.TabIndex = 4
        '
        'TBPX
        '
        Me.TBPX.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TBPX.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBPX.Location = New System.Drawing.Point(26, 204)
        Me.TBPX.Name = "TBPX"
        Me.TBPX.Size = New System.Drawing.Size(173, 33)
        Me.TBPX.TabIndex = 3
        '
        'TBPR
        '
        Me.TBPR.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TBPR.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBPR.Location = New System.Drawing.Point(26, 164)
        Me.TBPR.Name = "TBPR"
        Me.TBPR.Size = New System.Drawing.Size(173, 33)
        Me.TBPR.TabIndex = 2
        '
        'Lb2
        '
        Me.Lb2.AutoSize = True
        Me.Lb2.Location = New System.Drawing.Point(74, 188)
        Me.Lb2.Name = "Lb2"
        Me.Lb2.Size = New System.Drawing.Size(45, 13)
        Me.Lb2.TabIndex = 34
        Me.Lb2.Text = "Offset X"
        '
        'lb1
        '
        Me.lb1.AutoSize = True
        Me.lb1.Location = New System.Drawing.Point(55, 141)
        Me.lb1.Name = "lb1"
        Me.lb1.Size = New System.Drawing.Size(125, 13)
        Me.lb1.TabIndex = 32
        Me.lb1.Text = "Enter Right Margin in mm"
        '
        'TBPW
        '
        Me.TBPW.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TBPW.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBPW.Location = New System.Drawing.Point(26, 40)
        Me.TBPW.Name = "TBPW"
        Me.TBPW.Size = New System.Drawing.Size(173, 33)
        Me.TBPW.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(28, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(152, 13)
        Me.Label1.TabIndex = 29
        Me.Label1.Text = "Enter Page Width in millimetres"
        '
        'lb1stat
        '
        Me.lb1stat.AutoSize = True
        Me.lb1stat.Location = New System.Drawing.Point(23, 128)
        Me.lb1stat.Name = "lb1stat"
        Me.lb1stat.Size = New System.Drawing.Size(0, 13)
        Me.lb1stat.TabIndex = 28
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.TBAT)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.TBAH)
        Me.GroupBox2.Controls.Add(Me.TBAW)
        Me.GroupBox2.Controls.Add(Me.Label16)
        Me.GroupBox2.Controls.Add(Me.TBAL)
        Me.GroupBox2.Controls.Add(Me.Label19)
        Me.GroupBox2.Controls.Add(Me.Label17)
        Me.GroupBox2.Location = New System.Drawing.Point(504, 93)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(225, 177)
        Me.GroupBox2.TabIndex = 25
        Me.GroupBox2.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(66, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(87, 13)
        Me.Label2.TabIndex = 48
        Me.Label2.Text = "Enter Accno Left"
        '
        'TBAT
        '
        Me.TBAT.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TBAT.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBAT.Location = New System.Drawing.Point(26, 76)
        Me.TBAT.Name = "TBAT"
        Me.TBAT.Size = New System.Drawing.Size(173, 33)
        Me.TBAT.TabIndex = 1
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(69, 60)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(84, 13)
        Me.Label10.TabIndex = 30
        Me.Label10.Text = "Enter Accno top"
        '
        'TBAH
        '
        Me.TBAH.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TBAH.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBAH.Location = New System.Drawing.Point(26, 128)
        Me.TBAH.Name = "TBAH"
        Me.TBAH.Size = New System.Drawing.Size(173, 33)
        Me.TBAH.TabIndex = 3
        '
        'TBAW
        '
        Me.TBAW.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TBAW.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBAW.Location = New System.Drawing.Point(26, 188)
        Me.TBAW.Name = "TBAW"
        Me.TBAW.Size = New System.Drawing.Size(173, 33)
        Me.TBAW.TabIndex = 2
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(66, 112)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(100, 13)
        Me.Label16.TabIndex = 34
        Me.Label16.Text = "Enter Accno Height"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(69, 177)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(97, 13)
        Me.Label17.TabIndex = 32
        Me.Label17.Text = "Enter Accno Width"
        '
        'TBAL
        '
        Me.TBAL.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TBAL.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBAL.Location = New System.Drawing.Point(26, 24)
        Me.TBAL.Name = "TBAL"
        Me.TBAL.Size = New System.Drawing.Size(173, 33)
        Me.TBAL.TabIndex = 0
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(23, 128)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(19, 13)
        Me.Label19.TabIndex = 28
        Me.Label19.Text = "11"
        '
        'BtnSave
        '
        Me.BtnSave.BackColor = System.Drawing.Color.Magenta
        Me.BtnSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnSave.Location = New System.Drawing.Point(763, 357)
        Me.BtnSave.Name = "BtnSave"
        Me.BtnSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnSave.Size = New System.Drawing.Size(109, 61)
        Me.BtnSave.TabIndex = 9
        Me.BtnSave.Text = "Save Data"
        Me.BtnSave.UseVisualStyleBackColor = False
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.TBST)
        Me.GroupBox3.Controls.Add(Me.Label18)
        Me.GroupBox3.Controls.Add(Me.TBSH)
        Me.GroupBox3.Controls.Add(Me.TBSW)
        Me.GroupBox3.Controls.Add(Me.Label25)
        Me.GroupBox3.Controls.Add(Me.Label26)
        Me.GroupBox3.Controls.Add(Me.TBSL)
        Me.GroupBox3.Controls.Add(Me.Label27)
        Me.GroupBox3.Location = New System.Drawing.Point(735, 93)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(225, 177)
        Me.GroupBox3.TabIndex = 26
        Me.GroupBox3.TabStop = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(66, 8)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(95, 13)
        Me.Label5.TabIndex = 48
        Me.Label5.Text = "Enter Scheme Left"
        '
        'TBST
        '
        Me.TBST.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TBST.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBST.Location = New System.Drawing.Point(26, 76)
        Me.TBST.Name = "TBST"
        Me.TBST.Size = New System.Drawing.Size(173, 33)
        Me.TBST.TabIndex = 1
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(69, 60)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(92, 13)
        Me.Label18.TabIndex = 30
        Me.Label18.Text = "Enter Scheme top"
        '
        'TBSH
        '
        Me.TBSH.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TBSH.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBSH.Location = New System.Drawing.Point(26, 128)
        Me.TBSH.Name = "TBSH"
        Me.TBSH.Size = New System.Drawing.Size(173, 33)
        Me.TBSH.TabIndex = 3
        '
        'TBSW
        '
        Me.TBSW.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TBSW.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBSW.Location = New System.Drawing.Point(28, 197)
        Me.TBSW.Name = "TBSW"
        Me.TBSW.Size = New System.Drawing.Size(173, 33)
        Me.TBSW.TabIndex = 2
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(66, 112)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(108, 13)
        Me.Label25.TabIndex = 34
        Me.Label25.Text = "Enter Scheme Height"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(71, 181)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(105, 13)
        Me.Label26.TabIndex = 32
        Me.Label26.Text = "Enter Scheme Width"
        '
        'TBSL
        '
        Me.TBSL.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TBSL.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBSL.Location = New System.Drawing.Point(26, 24)
        Me.TBSL.Name = "TBSL"
        Me.TBSL.Size = New System.Drawing.Size(173, 33)
        Me.TBSL.TabIndex = 0
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(23, 128)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(19, 13)
        Me.Label27.TabIndex = 28
        Me.Label27.Text = "11"
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GroupBox4.Controls.Add(Me.lb4)
        Me.GroupBox4.Controls.Add(Me.TBOT)
        Me.GroupBox4.Controls.Add(Me.lb5)
        Me.GroupBox4.Controls.Add(Me.TBOH)
        Me.GroupBox4.Controls.Add(Me.TBOW)
        Me.GroupBox4.Controls.Add(Me.Label13)
        Me.GroupBox4.Controls.Add(Me.Label14)
        Me.GroupBox4.Controls.Add(Me.TBOL)
        Me.GroupBox4.Controls.Add(Me.Label15)
        Me.GroupBox4.Location = New System.Drawing.Point(273, 93)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(225, 177)
        Me.GroupBox4.TabIndex = 27
        Me.GroupBox4.TabStop = False
        '
        'lb4
        '
        Me.lb4.AutoSize = True
        Me.lb4.Location = New System.Drawing.Point(66, 8)
        Me.lb4.Name = "lb4"
        Me.lb4.Size = New System.Drawing.Size(84, 13)
        Me.lb4.TabIndex = 48
        Me.lb4.Text = "Enter Office Left"
        '
        'TBOT
        '
        Me.TBOT.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TBOT.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBOT.Location = New System.Drawing.Point(26, 76)
        Me.TBOT.Name = "TBOT"
        Me.TBOT.Size = New System.Drawing.Size(173, 33)
        Me.TBOT.TabIndex = 1
        '
        'lb5
        '
        Me.lb5.AutoSize = True
        Me.lb5.Location = New System.Drawing.Point(69, 60)
        Me.lb5.Name = "lb5"
        Me.lb5.Size = New System.Drawing.Size(81, 13)
        Me.lb5.TabIndex = 30
        Me.lb5.Text = "Enter Office top"
        '
        'TBOH
        '
        Me.TBOH.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TBOH.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBOH.Location = New System.Drawing.Point(26, 128)
        Me.TBOH.Name = "TBOH"
        Me.TBOH.Size = New System.Drawing.Size(173, 33)
        Me.TBOH.TabIndex = 3
        '
        'TBOW
        '
        Me.TBOW.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TBOW.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBOW.Location = New System.Drawing.Point(26, 188)
        Me.TBOW.Name = "TBOW"
        Me.TBOW.Size = New System.Drawing.Size(173, 33)
        Me.TBOW.TabIndex = 2
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(66, 112)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(97, 13)
        Me.Label13.TabIndex = 34
        Me.Label13.Text = "Enter Office Height"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(56, 184)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(94, 13)
        Me.Label14.TabIndex = 32
        Me.Label14.Text = "Enter Office Width"
        '
        'TBOL
        '
        Me.TBOL.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TBOL.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBOL.Location = New System.Drawing.Point(26, 24)
        Me.TBOL.Name = "TBOL"
        Me.TBOL.Size = New System.Drawing.Size(173, 33)
        Me.TBOL.TabIndex = 0
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(23, 128)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(19, 13)
        Me.Label15.TabIndex = 28
        Me.Label15.Text = "11"
        '
        'GroupBox5
        '
        Me.GroupBox5.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GroupBox5.Controls.Add(Me.TBSF)
        Me.GroupBox5.Controls.Add(Me.TBAF)
        Me.GroupBox5.Controls.Add(Me.Label24)
        Me.GroupBox5.Controls.Add(Me.Label23)
        Me.GroupBox5.Controls.Add(Me.Label6)
        Me.GroupBox5.Controls.Add(Me.TBOF)
        Me.GroupBox5.Controls.Add(Me.Label22)
        Me.GroupBox5.Location = New System.Drawing.Point(273, 329)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(456, 89)
        Me.GroupBox5.TabIndex = 28
        Me.GroupBox5.TabStop = False
        '
        'TBSF
        '
        Me.TBSF.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TBSF.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBSF.Location = New System.Drawing.Point(318, 26)
        Me.TBSF.Name = "TBSF"
        Me.TBSF.Size = New System.Drawing.Size(112, 33)
        Me.TBSF.TabIndex = 52
        '
        'TBAF
        '
        Me.TBAF.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TBAF.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBAF.Location = New System.Drawing.Point(152, 26)
        Me.TBAF.Name = "TBAF"
        Me.TBAF.Size = New System.Drawing.Size(112, 33)
        Me.TBAF.TabIndex = 51
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(329, 10)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(98, 13)
        Me.Label24.TabIndex = 50
        Me.Label24.Text = "Enter Scheme Font"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(165, 10)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(90, 13)
        Me.Label23.TabIndex = 49
        Me.Label23.Text = "Enter Accno Font"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(15, 10)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(87, 13)
        Me.Label6.TabIndex = 48
        Me.Label6.Text = "Enter Office Font"
        '
        'TBOF
        '
        Me.TBOF.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TBOF.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBOF.Location = New System.Drawing.Point(6, 24)
        Me.TBOF.Name = "TBOF"
        Me.TBOF.Size = New System.Drawing.Size(112, 33)
        Me.TBOF.TabIndex = 0
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(23, 128)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(0, 13)
        Me.Label22.TabIndex = 28
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(88, 34)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(772, 24)
        Me.Label4.TabIndex = 37
        Me.Label4.Text = "Please enter value in millimeters-Modify Top values only. Modify others if required" & _
    ""
        '
        'PBSize5A
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(984, 561)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.BtnSave)
        Me.Name = "PBSize5A"
        Me.Text = "PB Size ?Configuration"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents TBPH As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents TBPX As TextBox
    Friend WithEvents TBPR As TextBox
    Friend WithEvents Lb2 As Label
    Friend WithEvents lb1 As Label
    Friend WithEvents TBPW As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents lb1stat As Label
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents TBAT As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents TBAH As TextBox
    Friend WithEvents TBAW As TextBox
    Friend WithEvents Label16 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents TBAL As TextBox
    Friend WithEvents Label19 As Label
    Friend WithEvents BtnSave As Button
    Friend WithEvents lb3 As Label
    Friend WithEvents TBPY As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents Label5 As Label
    Friend WithEvents TBST As TextBox
    Friend WithEvents Label18 As Label
    Friend WithEvents TBSH As TextBox
    Friend WithEvents TBSW As TextBox
    Friend WithEvents Label25 As Label
    Friend WithEvents Label26 As Label
    Friend WithEvents TBSL As TextBox
    Friend WithEvents Label27 As Label
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents lb4 As Label
    Friend WithEvents TBOT As TextBox
    Friend WithEvents lb5 As Label
    Friend WithEvents TBOH As TextBox
    Friend WithEvents TBOW As TextBox
    Friend WithEvents Label13 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents TBOL As TextBox
    Friend WithEvents Label15 As Label
    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents TBSF As TextBox
    Friend WithEvents TBAF As TextBox
    Friend WithEvents Label24 As Label
    Friend WithEvents Label23 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents TBOF As TextBox
    Friend WithEvents Label22 As Label
    Friend WithEvents Label4 As Label
End Class
