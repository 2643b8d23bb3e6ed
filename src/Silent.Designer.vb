<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Silent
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
        Me.Button7 = New System.Windows.Forms.Button()
        Me.LB1 = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.pProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.DgvTempAddress = New System.Windows.Forms.DataGridView()
        Me.CBOffice1 = New System.Windows.Forms.ComboBox()
        Me.TBbalance = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.btnGenerateLetters = New System.Windows.Forms.Button()
        Me.lblLetter = New System.Windows.Forms.Label()
        Me.TBPincode = New System.Windows.Forms.TextBox()
        Me.TBOffice = New System.Windows.Forms.TextBox()
        Me.TBdesignation = New System.Windows.Forms.TextBox()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.LB2 = New System.Windows.Forms.Label()
        CType(Me.DgvTempAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button7
        '
        Me.Button7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button7.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button7.Location = New System.Drawing.Point(12, 134)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(273, 71)
        Me.Button7.TabIndex = 41
        Me.Button7.Text = "2.Import Address from Last Balance CSV file"
        Me.Button7.UseVisualStyleBackColor = False
        '
        'LB1
        '
        Me.LB1.AutoSize = True
        Me.LB1.BackColor = System.Drawing.Color.Red
        Me.LB1.Font = New System.Drawing.Font("Microsoft Sans Serif", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB1.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.LB1.Location = New System.Drawing.Point(42, 293)
        Me.LB1.Name = "LB1"
        Me.LB1.Size = New System.Drawing.Size(529, 39)
        Me.LB1.TabIndex = 40
        Me.LB1.Text = "Please wait.... Processing Data"
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Location = New System.Drawing.Point(12, 61)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(273, 67)
        Me.Button2.TabIndex = 39
        Me.Button2.Text = "1.Delete Old Address Data"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'pProgressBar1
        '
        Me.pProgressBar1.Location = New System.Drawing.Point(55, 12)
        Me.pProgressBar1.Name = "pProgressBar1"
        Me.pProgressBar1.Size = New System.Drawing.Size(800, 30)
        Me.pProgressBar1.TabIndex = 38
        '
        'Button5
        '
        Me.Button5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button5.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button5.Location = New System.Drawing.Point(12, 220)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(273, 58)
        Me.Button5.TabIndex = 42
        Me.Button5.Text = "3.Import data from Silent Acc Report CSV file"
        Me.Button5.UseVisualStyleBackColor = False
        '
        'DgvTempAddress
        '
        Me.DgvTempAddress.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DgvTempAddress.Location = New System.Drawing.Point(1, 335)
        Me.DgvTempAddress.Name = "DgvTempAddress"
        Me.DgvTempAddress.Size = New System.Drawing.Size(957, 245)
        Me.DgvTempAddress.TabIndex = 43
        '
        'CBOffice1
        '
        Me.CBOffice1.Font = New System.Drawing.Font("Segoe UI", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBOffice1.FormattingEnabled = True
        Me.CBOffice1.Location = New System.Drawing.Point(570, 69)
        Me.CBOffice1.Name = "CBOffice1"
        Me.CBOffice1.Size = New System.Drawing.Size(257, 38)
        Me.CBOffice1.TabIndex = 44
        '
        'TBbalance
        '
        Me.TBbalance.Font = New System.Drawing.Font("Tahoma", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBbalance.Location = New System.Drawing.Point(307, 88)
        Me.TBbalance.Name = "TBbalance"
        Me.TBbalance.Size = New System.Drawing.Size(230, 40)
        Me.TBbalance.TabIndex = 45
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(604, 49)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(99, 13)
        Me.Label1.TabIndex = 46
        Me.Label1.Text = "Select Office Name"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(297, 49)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(267, 26)
        Me.Label2.TabIndex = 47
        Me.Label2.Text = "Enter Balance amount in the below box. The accounts " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "having balance less than this amount " &
    "will be deleted." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(307, 135)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(230, 70)
        Me.Button1.TabIndex = 48
        Me.Button1.Text = "4. Delete Accounts from DB"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Button3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.Location = New System.Drawing.Point(570, 113)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(257, 80)
        Me.Button3.TabIndex = 49
        Me.Button3.Text = "Show Data for the Selected office Only"
        Me.Button3.UseVisualStyleBackColor = False
        '
        'btnGenerateLetters
        '
        Me.btnGenerateLetters.BackColor = System.Drawing.Color.Aqua
        Me.btnGenerateLetters.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGenerateLetters.Location = New System.Drawing.Point(570, 199)
        Me.btnGenerateLetters.Name = "btnGenerateLetters"
        Me.btnGenerateLetters.Size = New System.Drawing.Size(257, 60)
        Me.btnGenerateLetters.TabIndex = 50
        Me.btnGenerateLetters.Text = "Generate letter to Depositors"
        Me.btnGenerateLetters.UseVisualStyleBackColor = False
        '
        'lblLetter
        '
        Me.lblLetter.AutoSize = True
        Me.lblLetter.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLetter.ForeColor = System.Drawing.Color.Red
        Me.lblLetter.Location = New System.Drawing.Point(577, 276)
        Me.lblLetter.Name = "lblLetter"
        Me.lblLetter.Size = New System.Drawing.Size(56, 18)
        Me.lblLetter.TabIndex = 51
        Me.lblLetter.Text = "Status"
        '
        'TBPincode
        '
        Me.TBPincode.Location = New System.Drawing.Point(973, 260)
        Me.TBPincode.Name = "TBPincode"
        Me.TBPincode.Size = New System.Drawing.Size(222, 20)
        Me.TBPincode.TabIndex = 54
        '
        'TBOffice
        '
        Me.TBOffice.Location = New System.Drawing.Point(973, 221)
        Me.TBOffice.Name = "TBOffice"
        Me.TBOffice.Size = New System.Drawing.Size(222, 20)
        Me.TBOffice.TabIndex = 53
        '
        'TBdesignation
        '
        Me.TBdesignation.Location = New System.Drawing.Point(973, 195)
        Me.TBdesignation.Name = "TBdesignation"
        Me.TBdesignation.Size = New System.Drawing.Size(222, 20)
        Me.TBdesignation.TabIndex = 52
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Button4.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.Location = New System.Drawing.Point(849, 113)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(257, 80)
        Me.Button4.TabIndex = 55
        Me.Button4.Text = "Export Data for the Selected office Only to Excel"
        Me.Button4.UseVisualStyleBackColor = False
        '
        'LB2
        '
        Me.LB2.AutoSize = True
        Me.LB2.BackColor = System.Drawing.Color.Red
        Me.LB2.Font = New System.Drawing.Font("Microsoft Sans Serif", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB2.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.LB2.Location = New System.Drawing.Point(627, 199)
        Me.LB2.Name = "LB2"
        Me.LB2.Size = New System.Drawing.Size(529, 39)
        Me.LB2.TabIndex = 56
        Me.LB2.Text = "Please wait.... Processing Data"
        '
        'Silent
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1207, 641)
        Me.Controls.Add(Me.LB2)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.TBPincode)
        Me.Controls.Add(Me.TBOffice)
        Me.Controls.Add(Me.TBdesignation)
        Me.Controls.Add(Me.lblLetter)
        Me.Controls.Add(Me.btnGenerateLetters)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TBbalance)
        Me.Controls.Add(Me.CBOffice1)
        Me.Controls.Add(Me.DgvTempAddress)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.LB1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.pProgressBar1)
        Me.Name = "Silent"
        Me.Text = "Silent Account Report Generation"
        CType(Me.DgvTempAddress, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button7 As Button
    Friend WithEvents LB1 As Label
    Friend WithEvents Button2 As Button
    Friend WithEvents pProgressBar1 As ProgressBar
    Friend WithEvents Button5 As Button
    Friend WithEvents DgvTempAddress As DataGridView
    Friend WithEvents CBOffice1 As ComboBox
    Friend WithEvents TBbalance As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Button1 As Button
    Friend WithEvents Button3 As Button
    Friend WithEvents btnGenerateLetters As Button
    Friend WithEvents lblLetter As Label
    Friend WithEvents TBPincode As TextBox
    Friend WithEvents TBOffice As TextBox
    Friend WithEvents TBdesignation As TextBox
    Friend WithEvents Button4 As Button
    Friend WithEvents LB2 As Label
End Class
