<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucPricePerPerson
    Inherits J2.myUserControl

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblFilterDesc = New J2.myLabel()
        Me.lblPrice = New J2.myLabel()
        Me.SuspendLayout()
        '
        'lblFilterDesc
        '
        Me.lblFilterDesc.AutoSize = True
        Me.lblFilterDesc.Font = New System.Drawing.Font(Me.Font, System.Drawing.FontStyle.Bold)
        Me.lblFilterDesc.Location = New System.Drawing.Point(0, 0)
        Me.lblFilterDesc.Name = "lblFilterDesc"
        '
        'lblPrice
        '
        Me.lblPrice.AutoSize = True
        Me.lblPrice.Location = New System.Drawing.Point(0, 13)
        Me.lblPrice.Name = "lblPrice"
        '
        'ucPricePerPerson
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblFilterDesc)
        Me.Controls.Add(Me.lblPrice)
        Me.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.Name = "ucPricePerPerson"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblFilterDesc As J2.myLabel
    Friend WithEvents lblPrice As J2.myLabel
End Class
