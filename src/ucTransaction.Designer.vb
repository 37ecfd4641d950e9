<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucTransaction
    Inherits J2.myUserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.spnPersons = New J2.myNumericUpDown()
        Me.lblIcon = New J2.myLabel()
        Me.flpPricePerPerson = New J2.myFlowLayoutPanel()
        Me.pbFootNote = New J2.myPictureButton()
        Me.pbOtherDetails = New J2.myPictureButton()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.spnPersons, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel1.ColumnCount = 5
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.pbOtherDetails, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.spnPersons, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblIcon, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.flpPricePerPerson, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.pbFootNote, 4, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(755, 26)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'spnPersons
        '
        Me.spnPersons.Location = New System.Drawing.Point(34, 3)
        Me.spnPersons.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.spnPersons.Name = "spnPersons"
        Me.spnPersons.Size = New System.Drawing.Size(74, 20)
        Me.spnPersons.TabIndex = 4
        '
        'lblIcon
        '
        Me.lblIcon.Image = My.Resources.Resources.Persons_25x25
        Me.lblIcon.Location = New System.Drawing.Point(3, 0)
        Me.lblIcon.Name = "lblIcon"
        Me.lblIcon.Size = New System.Drawing.Size(25, 25)
        Me.lblIcon.TabIndex = 5
        '
        'flpPricePerPerson
        '
        Me.flpPricePerPerson.BackColor = System.Drawing.Color.Transparent
        Me.flpPricePerPerson.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flpPricePerPerson.Location = New System.Drawing.Point(111, 0)
        Me.flpPricePerPerson.Margin = New System.Windows.Forms.Padding(0)
        Me.flpPricePerPerson.Name = "flpPricePerPerson"
        Me.flpPricePerPerson.Size = New System.Drawing.Size(594, 26)
        Me.flpPricePerPerson.TabIndex = 6
        '
        'pbFootNote
        '
        Me.pbFootNote.ImageResource = J2Resources.enumImages.Notes__13x13
        Me.pbFootNote.Location = New System.Drawing.Point(730, 0)
        Me.pbFootNote.Margin = New System.Windows.Forms.Padding(0)
        Me.pbFootNote.Name = "pbFootNote"
        Me.pbFootNote.OnlyNonTransparentAreasAreClickable = False
        Me.pbFootNote.ShadowSize = New System.Drawing.Size(2, 2)
        Me.pbFootNote.Size = New System.Drawing.Size(25, 25)
        Me.pbFootNote.TabIndex = 7
        '
        'pbOtherDetails
        '
        Me.pbOtherDetails.ImageResource = J2Resources.enumImages.CodeEditor2__13x13
        Me.pbOtherDetails.Location = New System.Drawing.Point(705, 0)
        Me.pbOtherDetails.Margin = New System.Windows.Forms.Padding(0)
        Me.pbOtherDetails.Name = "pbOtherDetails"
        Me.pbOtherDetails.OnlyNonTransparentAreasAreClickable = False
        Me.pbOtherDetails.ShadowSize = New System.Drawing.Size(2, 2)
        Me.pbOtherDetails.Size = New System.Drawing.Size(25, 25)
        Me.pbOtherDetails.TabIndex = 8
        '
        'ucTransaction
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "ucTransaction"
        Me.Size = New System.Drawing.Size(755, 26)
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.spnPersons, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents spnPersons As J2.myNumericUpDown
    Friend WithEvents lblIcon As J2.myLabel
    Friend WithEvents flpPricePerPerson As J2.myFlowLayoutPanel
    Friend WithEvents pbFootNote As J2.myPictureButton
    Friend WithEvents pbOtherDetails As J2.myPictureButton
End Class
