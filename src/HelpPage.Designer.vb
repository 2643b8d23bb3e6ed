<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class HelpPage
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
        txtHelp = New TextBox()
        SuspendLayout()
        ' 
        ' txtHelp
        ' 
        txtHelp.BackColor = Color.White
        txtHelp.Dock = DockStyle.Fill
        txtHelp.Font = New Font("Microsoft Sans Serif", 12F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txtHelp.Location = New Point(0, 0)
        txtHelp.Multiline = True
        txtHelp.Name = "txtHelp"
        txtHelp.ReadOnly = True
        txtHelp.ScrollBars = ScrollBars.Vertical
        txtHelp.Size = New Size(784, 611)
        txtHelp.TabIndex = 0
        txtHelp.TabStop = False
        ' 
        ' HelpPage
        ' 
        AutoScaleDimensions = New SizeF(96F, 96F)
        AutoScaleMode = AutoScaleMode.Dpi
        ClientSize = New Size(784, 611)
        Controls.Add(txtHelp)
        Name = "HelpPage"
        StartPosition = FormStartPosition.CenterScreen
        Text = "Help"
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents txtHelp As TextBox
End Class
