<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Forms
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
        Me.BtnPrintNomination = New System.Windows.Forms.Button()
        Me.ATM = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.tbnumber = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Extension = New System.Windows.Forms.Button()
        Me.Form16 = New System.Windows.Forms.Button()
        Me.SB7C = New System.Windows.Forms.Button()
        Me.Pledge = New System.Windows.Forms.Button()
        Me.Claim = New System.Windows.Forms.Button()
        Me.MSSC = New System.Windows.Forms.Button()
        Me.DBT = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.AT = New System.Windows.Forms.Button()
        Me.Transfer = New System.Windows.Forms.Button()
        Me.DPB = New System.Windows.Forms.Button()
        Me.ECS = New System.Windows.Forms.Button()
        Me.Form97 = New System.Windows.Forms.Button()
        Me.BtnSavePrinter = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CBPrinter = New System.Windows.Forms.ComboBox()
        Me.FPB = New System.Windows.Forms.Button()
        Me.Revival = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.ATM.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtnPrintNomination
        '
        Me.BtnPrintNomination.BackColor = System.Drawing.Color.Lime
        Me.BtnPrintNomination.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnPrintNomination.Location = New System.Drawing.Point(462, 97)
        Me.BtnPrintNomination.Name = "BtnPrintNomination"
        Me.BtnPrintNomination.Size = New System.Drawing.Size(146, 59)
        Me.BtnPrintNomination.TabIndex = 0
        Me.BtnPrintNomination.Text = "Nomination"
        Me.BtnPrintNomination.UseVisualStyleBackColor = False
        '
        'ATM
        '
        Me.ATM.Controls.Add(Me.GroupBox3)
        Me.ATM.Controls.Add(Me.GroupBox2)
        Me.ATM.Controls.Add(Me.Label5)
        Me.ATM.Controls.Add(Me.Label4)
        Me.ATM.Controls.Add(Me.tbnumber)
        Me.ATM.Controls.Add(Me.Label3)
        Me.ATM.Controls.Add(Me.Label1)
        Me.ATM.Controls.Add(Me.GroupBox1)
        Me.ATM.Controls.Add(Me.BtnSavePrinter)
        Me.ATM.Controls.Add(Me.Label2)
        Me.ATM.Controls.Add(Me.CBPrinter)
        Me.ATM.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ATM.Location = New System.Drawing.Point(0, 0)
        Me.ATM.Name = "ATM"
        Me.ATM.Size = New System.Drawing.Size(1284, 661)
        Me.ATM.TabIndex = 46
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(1042, 22)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(93, 13)
        Me.Label4.TabIndex = 67
        Me.Label4.Text = "Enter no of copies"
        '
        'tbnumber
        '
        Me.tbnumber.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tbnumber.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbnumber.Location = New System.Drawing.Point(1010, 38)
        Me.tbnumber.Name = "tbnumber"
        Me.tbnumber.Size = New System.Drawing.Size(181, 33)
        Me.tbnumber.TabIndex = 66
        Me.tbnumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Blue
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Label3.Location = New System.Drawing.Point(93, 334)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(441, 47)
        Me.Label3.TabIndex = 65
        Me.Label3.Text = "Download and Open Files"
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.Lime
        Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Location = New System.Drawing.Point(9, 19)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(146, 59)
        Me.Button2.TabIndex = 64
        Me.Button2.Text = "CBS Manual"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Blue
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 36.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Label1.Location = New System.Drawing.Point(283, 33)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(483, 65)
        Me.Label1.TabIndex = 62
        Me.Label1.Text = "PRINT POSB FORMS"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupBox1.Controls.Add(Me.Revival)
        Me.GroupBox1.Controls.Add(Me.FPB)
        Me.GroupBox1.Controls.Add(Me.Extension)
        Me.GroupBox1.Controls.Add(Me.Form16)
        Me.GroupBox1.Controls.Add(Me.SB7C)
        Me.GroupBox1.Controls.Add(Me.Pledge)
        Me.GroupBox1.Controls.Add(Me.Claim)
        Me.GroupBox1.Controls.Add(Me.MSSC)
        Me.GroupBox1.Controls.Add(Me.DBT)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.AT)
        Me.GroupBox1.Controls.Add(Me.Transfer)
        Me.GroupBox1.Controls.Add(Me.DPB)
        Me.GroupBox1.Controls.Add(Me.ECS)
        Me.GroupBox1.Controls.Add(Me.BtnPrintNomination)
        Me.GroupBox1.Controls.Add(Me.Form97)
        Me.GroupBox1.Location = New System.Drawing.Point(22, 124)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1236, 179)
        Me.GroupBox1.TabIndex = 61
        Me.GroupBox1.TabStop = False
        '
        'Extension
        '
        Me.Extension.BackColor = System.Drawing.Color.Lime
        Me.Extension.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Extension.Location = New System.Drawing.Point(918, 20)
        Me.Extension.Name = "Extension"
        Me.Extension.Size = New System.Drawing.Size(146, 59)
        Me.Extension.TabIndex = 72
        Me.Extension.Text = "Extension"
        Me.Extension.UseVisualStyleBackColor = False
        '
        'Form16
        '
        Me.Form16.BackColor = System.Drawing.Color.Lime
        Me.Form16.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Form16.Location = New System.Drawing.Point(158, 97)
        Me.Form16.Name = "Form16"
        Me.Form16.Size = New System.Drawing.Size(146, 59)
        Me.Form16.TabIndex = 71
        Me.Form16.Text = "Form16"
        Me.Form16.UseVisualStyleBackColor = False
        '
        'SB7C
        '
        Me.SB7C.BackColor = System.Drawing.Color.Lime
        Me.SB7C.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SB7C.Location = New System.Drawing.Point(918, 97)
        Me.SB7C.Name = "SB7C"
        Me.SB7C.Size = New System.Drawing.Size(146, 59)
        Me.SB7C.TabIndex = 70
        Me.SB7C.Text = "Minor to Major"
        Me.SB7C.UseVisualStyleBackColor = False
        '
        'Pledge
        '
        Me.Pledge.BackColor = System.Drawing.Color.Lime
        Me.Pledge.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Pledge.Location = New System.Drawing.Point(614, 97)
        Me.Pledge.Name = "Pledge"
        Me.Pledge.Size = New System.Drawing.Size(146, 59)
        Me.Pledge.TabIndex = 69
        Me.Pledge.Text = "Pledge"
        Me.Pledge.UseVisualStyleBackColor = False
        '
        'Claim
        '
        Me.Claim.BackColor = System.Drawing.Color.Lime
        Me.Claim.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Claim.Location = New System.Drawing.Point(310, 20)
        Me.Claim.Name = "Claim"
        Me.Claim.Size = New System.Drawing.Size(146, 59)
        Me.Claim.TabIndex = 68
        Me.Claim.Text = "Claim Application"
        Me.Claim.UseVisualStyleBackColor = False
        '
        'MSSC
        '
        Me.MSSC.BackColor = System.Drawing.Color.Lime
        Me.MSSC.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MSSC.Location = New System.Drawing.Point(310, 97)
        Me.MSSC.Name = "MSSC"
        Me.MSSC.Size = New System.Drawing.Size(146, 59)
        Me.MSSC.TabIndex = 67
        Me.MSSC.Text = "MSSC Closure"
        Me.MSSC.UseVisualStyleBackColor = False
        '
        'DBT
        '
        Me.DBT.BackColor = System.Drawing.Color.Lime
        Me.DBT.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DBT.Location = New System.Drawing.Point(462, 20)
        Me.DBT.Name = "DBT"
        Me.DBT.Size = New System.Drawing.Size(146, 59)
        Me.DBT.TabIndex = 66
        Me.DBT.Text = "DBT Consent"
        Me.DBT.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.Lime
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(6, 19)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(146, 59)
        Me.Button1.TabIndex = 65
        Me.Button1.Text = "ATM and Ebanking"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'AT
        '
        Me.AT.BackColor = System.Drawing.Color.Lime
        Me.AT.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AT.Location = New System.Drawing.Point(158, 20)
        Me.AT.Name = "AT"
        Me.AT.Size = New System.Drawing.Size(146, 59)
        Me.AT.TabIndex = 64
        Me.AT.Text = "AT SB to RD"
        Me.AT.UseVisualStyleBackColor = False
        '
        'Transfer
        '
        Me.Transfer.BackColor = System.Drawing.Color.Lime
        Me.Transfer.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Transfer.Location = New System.Drawing.Point(1070, 97)
        Me.Transfer.Name = "Transfer"
        Me.Transfer.Size = New System.Drawing.Size(146, 59)
        Me.Transfer.TabIndex = 63
        Me.Transfer.Text = "Transfer"
        Me.Transfer.UseVisualStyleBackColor = False
        '
        'DPB
        '
        Me.DPB.BackColor = System.Drawing.Color.Lime
        Me.DPB.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DPB.Location = New System.Drawing.Point(614, 20)
        Me.DPB.Name = "DPB"
        Me.DPB.Size = New System.Drawing.Size(146, 59)
        Me.DPB.TabIndex = 62
        Me.DPB.Text = "DPB"
        Me.DPB.UseVisualStyleBackColor = False
        '
        'ECS
        '
        Me.ECS.BackColor = System.Drawing.Color.Lime
        Me.ECS.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ECS.Location = New System.Drawing.Point(766, 20)
        Me.ECS.Name = "ECS"
        Me.ECS.Size = New System.Drawing.Size(146, 59)
        Me.ECS.TabIndex = 61
        Me.ECS.Text = "ECS"
        Me.ECS.UseVisualStyleBackColor = False
        '
        'Form97
        '
        Me.Form97.BackColor = System.Drawing.Color.Lime
        Me.Form97.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Form97.Location = New System.Drawing.Point(6, 97)
        Me.Form97.Name = "Form97"
        Me.Form97.Size = New System.Drawing.Size(146, 59)
        Me.Form97.TabIndex = 60
        Me.Form97.Text = "Form97"
        Me.Form97.UseVisualStyleBackColor = False
        '
        'BtnSavePrinter
        '
        Me.BtnSavePrinter.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.BtnSavePrinter.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnSavePrinter.Location = New System.Drawing.Point(787, 88)
        Me.BtnSavePrinter.Name = "BtnSavePrinter"
        Me.BtnSavePrinter.Size = New System.Drawing.Size(208, 30)
        Me.BtnSavePrinter.TabIndex = 59
        Me.BtnSavePrinter.Text = "Save Printer"
        Me.BtnSavePrinter.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(846, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 13)
        Me.Label2.TabIndex = 58
        Me.Label2.Text = "Select Printer"
        '
        'CBPrinter
        '
        Me.CBPrinter.Font = New System.Drawing.Font("Segoe UI", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBPrinter.FormattingEnabled = True
        Me.CBPrinter.Location = New System.Drawing.Point(787, 33)
        Me.CBPrinter.Name = "CBPrinter"
        Me.CBPrinter.Size = New System.Drawing.Size(208, 38)
        Me.CBPrinter.TabIndex = 57
        '
        'FPB
        '
        Me.FPB.BackColor = System.Drawing.Color.Lime
        Me.FPB.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FPB.Location = New System.Drawing.Point(1070, 20)
        Me.FPB.Name = "FPB"
        Me.FPB.Size = New System.Drawing.Size(146, 59)
        Me.FPB.TabIndex = 73
        Me.FPB.Text = "FPB"
        Me.FPB.UseVisualStyleBackColor = False
        '
        'Revival
        '
        Me.Revival.BackColor = System.Drawing.Color.Lime
        Me.Revival.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Revival.Location = New System.Drawing.Point(765, 97)
        Me.Revival.Name = "Revival"
        Me.Revival.Size = New System.Drawing.Size(146, 59)
        Me.Revival.TabIndex = 74
        Me.Revival.Text = "Revival"
        Me.Revival.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Blue
        Me.Label5.Font = New System.Drawing.Font("Segoe UI", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Label5.Location = New System.Drawing.Point(780, 334)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(316, 47)
        Me.Label5.TabIndex = 68
        Me.Label5.Text = "Print Other Forms"
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GroupBox2.Controls.Add(Me.Button5)
        Me.GroupBox2.Controls.Add(Me.Button4)
        Me.GroupBox2.Controls.Add(Me.Button3)
        Me.GroupBox2.Location = New System.Drawing.Point(632, 402)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(615, 104)
        Me.GroupBox2.TabIndex = 69
        Me.GroupBox2.TabStop = False
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.Lime
        Me.Button3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.Location = New System.Drawing.Point(18, 19)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(146, 59)
        Me.Button3.TabIndex = 66
        Me.Button3.Text = "GDS Leave Application"
        Me.Button3.UseVisualStyleBackColor = False
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GroupBox3.Controls.Add(Me.Button7)
        Me.GroupBox3.Controls.Add(Me.Button6)
        Me.GroupBox3.Controls.Add(Me.Button2)
        Me.GroupBox3.Location = New System.Drawing.Point(22, 402)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(579, 104)
        Me.GroupBox3.TabIndex = 70
        Me.GroupBox3.TabStop = False
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.Color.Lime
        Me.Button4.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.Location = New System.Drawing.Point(243, 20)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(146, 59)
        Me.Button4.TabIndex = 67
        Me.Button4.Text = "Good Health-PLI"
        Me.Button4.UseVisualStyleBackColor = False
        '
        'Button5
        '
        Me.Button5.BackColor = System.Drawing.Color.Lime
        Me.Button5.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button5.Location = New System.Drawing.Point(413, 20)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(181, 59)
        Me.Button5.TabIndex = 68
        Me.Button5.Text = "Self Declaration -PLI Proposal"
        Me.Button5.UseVisualStyleBackColor = False
        '
        'Button6
        '
        Me.Button6.BackColor = System.Drawing.Color.Lime
        Me.Button6.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button6.Location = New System.Drawing.Point(187, 18)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(167, 59)
        Me.Button6.TabIndex = 65
        Me.Button6.Text = "Old Receords Preservation"
        Me.Button6.UseVisualStyleBackColor = False
        '
        'Button7
        '
        Me.Button7.BackColor = System.Drawing.Color.Lime
        Me.Button7.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button7.Location = New System.Drawing.Point(378, 19)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(167, 59)
        Me.Button7.TabIndex = 66
        Me.Button7.Text = "All POSB Forms"
        Me.Button7.UseVisualStyleBackColor = False
        '
        'Forms
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(1284, 661)
        Me.Controls.Add(Me.ATM)
        Me.Name = "Forms"
        Me.Text = "Print Barcode"
        Me.ATM.ResumeLayout(False)
        Me.ATM.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BtnPrintNomination As Button
    Friend WithEvents ATM As Panel
    Friend WithEvents BtnSavePrinter As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents CBPrinter As ComboBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Form97 As Button
    Friend WithEvents ECS As Button
    Friend WithEvents DPB As Button
    Friend WithEvents Transfer As Button
    Friend WithEvents AT As Button
    Friend WithEvents Button1 As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents DBT As Button
    Friend WithEvents MSSC As Button
    Friend WithEvents Claim As Button
    Friend WithEvents Pledge As Button
    Friend WithEvents SB7C As Button
    Friend WithEvents Form16 As Button
    Friend WithEvents Extension As Button
    Friend WithEvents Button2 As Button
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents tbnumber As TextBox
    Friend WithEvents Revival As Button
    Friend WithEvents FPB As Button
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents Button3 As Button
    Friend WithEvents Label5 As Label
    Friend WithEvents Button7 As Button
    Friend WithEvents Button6 As Button
    Friend WithEvents Button5 As Button
    Friend WithEvents Button4 As Button
End Class
