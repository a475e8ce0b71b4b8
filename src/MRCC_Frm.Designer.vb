<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MRCC_Frm
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents T_Code As System.Windows.Forms.TextBox
    Friend WithEvents b_OK As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.T_Code = New System.Windows.Forms.TextBox
        Me.b_OK = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(200, 17)
        Me.Label1.Text = "Insert the activation code:"
        '
        'T_Code
        '
        Me.T_Code.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.T_Code.Location = New System.Drawing.Point(8, 28)
        Me.T_Code.Name = "T_Code"
        Me.T_Code.Size = New System.Drawing.Size(200, 20)
        Me.T_Code.TabIndex = 0
        '
        'b_OK
        '
        Me.b_OK.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.b_OK.Location = New System.Drawing.Point(149, 56)
        Me.b_OK.Name = "b_OK"
        Me.b_OK.Size = New System.Drawing.Size(59, 29)
        Me.b_OK.TabIndex = 1
        Me.b_OK.Text = "OK"
        '
        'MRCC_Frm
        '
        Me.AcceptButton = Me.b_OK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(216, 93)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.T_Code)
        Me.Controls.Add(Me.b_OK)
        Me.Name = "MRCC_Frm"
        Me.Text = "Activation"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
