<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BOFSI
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
        GroupBox3 = New GroupBox()
        Label2 = New Label()
        TBON = New TextBox()
        CBON = New ComboBox()
        Label5 = New Label()
        TBOF = New TextBox()
        Label18 = New Label()
        BtnSaveBOFSI = New Button()
        DgvBOFSI = New DataGridView()
        BtnDeleteBOFSI = New Button()
        Label1 = New Label()
        Label3 = New Label()
        Label4 = New Label()
        epostu = New TextBox()
        epostpw = New TextBox()
        Label6 = New Label()
        Label7 = New Label()
        btnSaveEPost = New Button()
        GroupBox3.SuspendLayout()
        CType(DgvBOFSI, System.ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' GroupBox3
        ' 
        GroupBox3.BackColor = Color.FromArgb(CByte(192), CByte(255), CByte(192))
        GroupBox3.Controls.Add(Label2)
        GroupBox3.Controls.Add(TBON)
        GroupBox3.Controls.Add(CBON)
        GroupBox3.Controls.Add(Label5)
        GroupBox3.Controls.Add(TBOF)
        GroupBox3.Controls.Add(Label18)
        GroupBox3.Location = New Point(12, 3)
        GroupBox3.Name = "GroupBox3"
        GroupBox3.Size = New Size(301, 210)
        GroupBox3.TabIndex = 28
        GroupBox3.TabStop = False
        ' 
        ' Label2
        ' 
        Label2.AutoSize = True
        Label2.Location = New Point(47, 16)
        Label2.Name = "Label2"
        Label2.Size = New Size(87, 13)
        Label2.TabIndex = 65
        Label2.Text = "Select BO name "
        ' 
        ' TBON
        ' 
        TBON.BackColor = Color.FromArgb(CByte(255), CByte(255), CByte(192))
        TBON.Font = New Font("Tahoma", 15.75F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        TBON.Location = New Point(26, 114)
        TBON.Name = "TBON"
        TBON.Size = New Size(248, 33)
        TBON.TabIndex = 64
        ' 
        ' CBON
        ' 
        CBON.Font = New Font("Segoe UI", 15.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        CBON.FormattingEnabled = True
        CBON.Location = New Point(26, 37)
        CBON.Name = "CBON"
        CBON.Size = New Size(257, 38)
        CBON.TabIndex = 63
        ' 
        ' Label5
        ' 
        Label5.AutoSize = True
        Label5.Location = New Point(47, 89)
        Label5.Name = "Label5"
        Label5.Size = New Size(161, 13)
        Label5.TabIndex = 48
        Label5.Text = "Enter BO short names in 3 letters"
        ' 
        ' TBOF
        ' 
        TBOF.BackColor = Color.FromArgb(CByte(255), CByte(255), CByte(192))
        TBOF.Font = New Font("Tahoma", 15.75F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        TBOF.Location = New Point(26, 171)
        TBOF.Name = "TBOF"
        TBOF.Size = New Size(248, 33)
        TBOF.TabIndex = 1
        ' 
        ' Label18
        ' 
        Label18.AutoSize = True
        Label18.Location = New Point(66, 150)
        Label18.Name = "Label18"
        Label18.Size = New Size(171, 13)
        Label18.TabIndex = 30
        Label18.Text = "Enter BO new office account code"
        ' 
        ' BtnSaveBOFSI
        ' 
        BtnSaveBOFSI.BackColor = Color.Magenta
        BtnSaveBOFSI.Font = New Font("Microsoft Sans Serif", 11.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        BtnSaveBOFSI.Location = New Point(97, 219)
        BtnSaveBOFSI.Name = "BtnSaveBOFSI"
        BtnSaveBOFSI.RightToLeft = RightToLeft.No
        BtnSaveBOFSI.Size = New Size(109, 61)
        BtnSaveBOFSI.TabIndex = 27
        BtnSaveBOFSI.Text = "Save Data"
        BtnSaveBOFSI.UseVisualStyleBackColor = False
        ' 
        ' DgvBOFSI
        ' 
        DgvBOFSI.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DgvBOFSI.Location = New Point(12, 290)
        DgvBOFSI.Name = "DgvBOFSI"
        DgvBOFSI.Size = New Size(826, 171)
        DgvBOFSI.TabIndex = 65
        ' 
        ' BtnDeleteBOFSI
        ' 
        BtnDeleteBOFSI.BackColor = Color.Magenta
        BtnDeleteBOFSI.Font = New Font("Microsoft Sans Serif", 11.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        BtnDeleteBOFSI.Location = New Point(528, 219)
        BtnDeleteBOFSI.Name = "BtnDeleteBOFSI"
        BtnDeleteBOFSI.RightToLeft = RightToLeft.No
        BtnDeleteBOFSI.Size = New Size(195, 61)
        BtnDeleteBOFSI.TabIndex = 66
        BtnDeleteBOFSI.Text = "Delete selected Row"
        BtnDeleteBOFSI.UseVisualStyleBackColor = False
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.BackColor = Color.FromArgb(CByte(255), CByte(192), CByte(192))
        Label1.Font = New Font("Microsoft Sans Serif", 14.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label1.Location = New Point(349, 3)
        Label1.Name = "Label1"
        Label1.Size = New Size(374, 72)
        Label1.TabIndex = 67
        Label1.Text = "Maximum number of allowed BOs - 20" & vbCrLf & "Enter BO short names in 3 letters." & vbCrLf & "For Example - Andampallam BO - APM" & vbCrLf
        ' 
        ' Label3
        ' 
        Label3.AutoSize = True
        Label3.BackColor = Color.FromArgb(CByte(255), CByte(255), CByte(192))
        Label3.Font = New Font("Microsoft Sans Serif", 14.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label3.Location = New Point(349, 75)
        Label3.Name = "Label3"
        Label3.Size = New Size(404, 48)
        Label3.TabIndex = 68
        Label3.Text = "Enter Finacle BO new office account code" & vbCrLf & "Example  60680401D4304N"
        ' 
        ' Label4
        ' 
        Label4.AutoSize = True
        Label4.BackColor = Color.FromArgb(CByte(255), CByte(192), CByte(192))
        Label4.Font = New Font("Microsoft Sans Serif", 14.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label4.Location = New Point(349, 122)
        Label4.Name = "Label4"
        Label4.Size = New Size(462, 72)
        Label4.TabIndex = 69
        Label4.Text = "For the added BOs , Buttons will be shown in PB" & vbCrLf & " coverpage print. Click the button to copy the BO" & vbCrLf & "new account number if required." & vbCrLf
        ' 
        ' epostu
        ' 
        epostu.BackColor = Color.FromArgb(CByte(255), CByte(255), CByte(192))
        epostu.Font = New Font("Tahoma", 15.75F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        epostu.Location = New Point(38, 498)
        epostu.Name = "epostu"
        epostu.Size = New Size(248, 33)
        epostu.TabIndex = 70
        ' 
        ' epostpw
        ' 
        epostpw.BackColor = Color.FromArgb(CByte(255), CByte(255), CByte(192))
        epostpw.Font = New Font("Tahoma", 15.75F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        epostpw.Location = New Point(305, 498)
        epostpw.Name = "epostpw"
        epostpw.Size = New Size(248, 33)
        epostpw.TabIndex = 71
        epostpw.UseSystemPasswordChar = True
        ' 
        ' Label6
        ' 
        Label6.AutoSize = True
        Label6.Location = New Point(78, 482)
        Label6.Name = "Label6"
        Label6.Size = New Size(73, 13)
        Label6.TabIndex = 72
        Label6.Text = "ePost User ID"
        ' 
        ' Label7
        ' 
        Label7.AutoSize = True
        Label7.Location = New Point(350, 482)
        Label7.Name = "Label7"
        Label7.Size = New Size(86, 13)
        Label7.TabIndex = 73
        Label7.Text = "ePost Password."
        ' 
        ' btnSaveEPost
        ' 
        btnSaveEPost.BackColor = Color.Magenta
        btnSaveEPost.Font = New Font("Microsoft Sans Serif", 11.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        btnSaveEPost.Location = New Point(579, 482)
        btnSaveEPost.Name = "btnSaveEPost"
        btnSaveEPost.RightToLeft = RightToLeft.No
        btnSaveEPost.Size = New Size(243, 61)
        btnSaveEPost.TabIndex = 74
        btnSaveEPost.Text = "Save ePost Data"
        btnSaveEPost.UseVisualStyleBackColor = False
        ' 
        ' BOFSI
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(884, 561)
        Controls.Add(btnSaveEPost)
        Controls.Add(Label7)
        Controls.Add(Label6)
        Controls.Add(epostpw)
        Controls.Add(epostu)
        Controls.Add(Label4)
        Controls.Add(Label3)
        Controls.Add(Label1)
        Controls.Add(BtnDeleteBOFSI)
        Controls.Add(DgvBOFSI)
        Controls.Add(GroupBox3)
        Controls.Add(BtnSaveBOFSI)
        Name = "BOFSI"
        Text = "BO new account code configuration"
        GroupBox3.ResumeLayout(False)
        GroupBox3.PerformLayout()
        CType(DgvBOFSI, System.ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
        PerformLayout()
    End Sub
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents Label5 As Label
    Friend WithEvents TBOF As TextBox
    Friend WithEvents Label18 As Label
    Friend WithEvents BtnSaveBOFSI As Button
    Friend WithEvents CBON As ComboBox
    Friend WithEvents DgvBOFSI As DataGridView
    Friend WithEvents BtnDeleteBOFSI As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents TBON As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents epostu As TextBox
    Friend WithEvents epostpw As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents btnSaveEPost As Button
End Class
