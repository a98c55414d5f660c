<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MediaFM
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.NumMediaNUD = New System.Windows.Forms.NumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BoundaryGB = New System.Windows.Forms.GroupBox()
        Me.CircularBoundaryRB = New System.Windows.Forms.RadioButton()
        Me.LinearBoundaryRB = New System.Windows.Forms.RadioButton()
        Me.RadRadNUD = New System.Windows.Forms.NumericUpDown()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.NumRadNUD = New System.Windows.Forms.NumericUpDown()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.HeightNUD = New System.Windows.Forms.NumericUpDown()
        Me.XorRNUD = New System.Windows.Forms.NumericUpDown()
        Me.XorRLab = New System.Windows.Forms.Label()
        Me.CondNUD = New System.Windows.Forms.NumericUpDown()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.RDCNUD = New System.Windows.Forms.NumericUpDown()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.MediaLB = New System.Windows.Forms.ListBox()
        Me.DelB = New System.Windows.Forms.Button()
        Me.InsB = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.NumMediaNUD, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BoundaryGB.SuspendLayout()
        CType(Me.RadRadNUD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumRadNUD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HeightNUD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.XorRNUD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CondNUD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RDCNUD, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(361, 282)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        '
        'NumMediaNUD
        '
        Me.NumMediaNUD.Location = New System.Drawing.Point(9, 51)
        Me.NumMediaNUD.Maximum = New Decimal(New Integer() {6, 0, 0, 0})
        Me.NumMediaNUD.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumMediaNUD.Name = "NumMediaNUD"
        Me.NumMediaNUD.Size = New System.Drawing.Size(44, 20)
        Me.NumMediaNUD.TabIndex = 1
        Me.NumMediaNUD.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "MediaNo."
        '
        'BoundaryGB
        '
        Me.BoundaryGB.Controls.Add(Me.CircularBoundaryRB)
        Me.BoundaryGB.Controls.Add(Me.LinearBoundaryRB)
        Me.BoundaryGB.Location = New System.Drawing.Point(179, 270)
        Me.BoundaryGB.Name = "BoundaryGB"
        Me.BoundaryGB.Size = New System.Drawing.Size(147, 44)
        Me.BoundaryGB.TabIndex = 4
        Me.BoundaryGB.TabStop = False
        Me.BoundaryGB.Text = "Boundary Type"
        '
        'CircularBoundaryRB
        '
        Me.CircularBoundaryRB.AutoSize = True
        Me.CircularBoundaryRB.Location = New System.Drawing.Point(83, 19)
        Me.CircularBoundaryRB.Name = "CircularBoundaryRB"
        Me.CircularBoundaryRB.Size = New System.Drawing.Size(60, 17)
        Me.CircularBoundaryRB.TabIndex = 1
        Me.CircularBoundaryRB.Text = "Circular"
        Me.CircularBoundaryRB.UseVisualStyleBackColor = True
        '
        'LinearBoundaryRB
        '
        Me.LinearBoundaryRB.AutoSize = True
        Me.LinearBoundaryRB.Checked = True
        Me.LinearBoundaryRB.Location = New System.Drawing.Point(7, 19)
        Me.LinearBoundaryRB.Name = "LinearBoundaryRB"
        Me.LinearBoundaryRB.Size = New System.Drawing.Size(54, 17)
        Me.LinearBoundaryRB.TabIndex = 0
        Me.LinearBoundaryRB.TabStop = True
        Me.LinearBoundaryRB.Text = "Linear"
        Me.LinearBoundaryRB.UseVisualStyleBackColor = True
        '
        'RadRadNUD
        '
        Me.RadRadNUD.DecimalPlaces = 4
        Me.RadRadNUD.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.RadRadNUD.Location = New System.Drawing.Point(262, 51)
        Me.RadRadNUD.Maximum = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.RadRadNUD.Name = "RadRadNUD"
        Me.RadRadNUD.Size = New System.Drawing.Size(68, 20)
        Me.RadRadNUD.TabIndex = 35
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(264, 18)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(62, 30)
        Me.Label6.TabIndex = 34
        Me.Label6.Text = "Radial Radius (M)"
        '
        'NumRadNUD
        '
        Me.NumRadNUD.Location = New System.Drawing.Point(205, 51)
        Me.NumRadNUD.Name = "NumRadNUD"
        Me.NumRadNUD.Size = New System.Drawing.Size(45, 20)
        Me.NumRadNUD.TabIndex = 33
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(202, 18)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 30)
        Me.Label5.TabIndex = 32
        Me.Label5.Text = "Number of Radials"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(441, 18)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(71, 30)
        Me.Label4.TabIndex = 31
        Me.Label4.Text = "Height of next Int (M)"
        '
        'HeightNUD
        '
        Me.HeightNUD.DecimalPlaces = 3
        Me.HeightNUD.Increment = New Decimal(New Integer() {25, 0, 0, 131072})
        Me.HeightNUD.Location = New System.Drawing.Point(444, 51)
        Me.HeightNUD.Name = "HeightNUD"
        Me.HeightNUD.Size = New System.Drawing.Size(68, 20)
        Me.HeightNUD.TabIndex = 30
        '
        'XorRNUD
        '
        Me.XorRNUD.DecimalPlaces = 3
        Me.XorRNUD.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.XorRNUD.Increment = New Decimal(New Integer() {25, 0, 0, 131072})
        Me.XorRNUD.Location = New System.Drawing.Point(336, 51)
        Me.XorRNUD.Maximum = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.XorRNUD.Name = "XorRNUD"
        Me.XorRNUD.Size = New System.Drawing.Size(93, 20)
        Me.XorRNUD.TabIndex = 29
        Me.XorRNUD.Value = New Decimal(New Integer() {1000000, 0, 0, 0})
        '
        'XorRLab
        '
        Me.XorRLab.Location = New System.Drawing.Point(333, 18)
        Me.XorRLab.Name = "XorRLab"
        Me.XorRLab.Size = New System.Drawing.Size(96, 30)
        Me.XorRLab.TabIndex = 28
        Me.XorRLab.Text = "X co-ord of next int.(M)"
        '
        'CondNUD
        '
        Me.CondNUD.DecimalPlaces = 3
        Me.CondNUD.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.CondNUD.Location = New System.Drawing.Point(125, 51)
        Me.CondNUD.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.CondNUD.Name = "CondNUD"
        Me.CondNUD.Size = New System.Drawing.Size(65, 20)
        Me.CondNUD.TabIndex = 27
        Me.CondNUD.Value = New Decimal(New Integer() {5, 0, 0, 196608})
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(122, 18)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 30)
        Me.Label3.TabIndex = 26
        Me.Label3.Text = "Conductivity (S/M)"
        '
        'RDCNUD
        '
        Me.RDCNUD.DecimalPlaces = 1
        Me.RDCNUD.Location = New System.Drawing.Point(61, 51)
        Me.RDCNUD.Name = "RDCNUD"
        Me.RDCNUD.Size = New System.Drawing.Size(55, 20)
        Me.RDCNUD.TabIndex = 25
        Me.RDCNUD.Value = New Decimal(New Integer() {13, 0, 0, 0})
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(58, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(58, 39)
        Me.Label2.TabIndex = 24
        Me.Label2.Text = "Relative  Dielectric Const."
        '
        'MediaLB
        '
        Me.MediaLB.FormattingEnabled = True
        Me.MediaLB.Location = New System.Drawing.Point(9, 78)
        Me.MediaLB.Name = "MediaLB"
        Me.MediaLB.Size = New System.Drawing.Size(503, 186)
        Me.MediaLB.TabIndex = 36
        '
        'DelB
        '
        Me.DelB.Location = New System.Drawing.Point(90, 270)
        Me.DelB.Name = "DelB"
        Me.DelB.Size = New System.Drawing.Size(75, 23)
        Me.DelB.TabIndex = 38
        Me.DelB.Text = "Delete"
        Me.DelB.UseVisualStyleBackColor = True
        '
        'InsB
        '
        Me.InsB.Location = New System.Drawing.Point(9, 270)
        Me.InsB.Name = "InsB"
        Me.InsB.Size = New System.Drawing.Size(75, 23)
        Me.InsB.TabIndex = 37
        Me.InsB.Text = "Add"
        Me.InsB.UseVisualStyleBackColor = True
        '
        'MediaFM
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(519, 323)
        Me.Controls.Add(Me.DelB)
        Me.Controls.Add(Me.InsB)
        Me.Controls.Add(Me.MediaLB)
        Me.Controls.Add(Me.BoundaryGB)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.NumMediaNUD)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.RDCNUD)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.HeightNUD)
        Me.Controls.Add(Me.RadRadNUD)
        Me.Controls.Add(Me.XorRLab)
        Me.Controls.Add(Me.XorRNUD)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.CondNUD)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.NumRadNUD)
        Me.Controls.Add(Me.Label3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MediaFM"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Edit Ground / Media"
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.NumMediaNUD, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BoundaryGB.ResumeLayout(False)
        Me.BoundaryGB.PerformLayout()
        CType(Me.RadRadNUD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumRadNUD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HeightNUD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.XorRNUD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CondNUD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RDCNUD, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents NumMediaNUD As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BoundaryGB As System.Windows.Forms.GroupBox
    Friend WithEvents LinearBoundaryRB As System.Windows.Forms.RadioButton
    Friend WithEvents CircularBoundaryRB As System.Windows.Forms.RadioButton
    Friend WithEvents RadRadNUD As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents NumRadNUD As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents HeightNUD As System.Windows.Forms.NumericUpDown
    Friend WithEvents XorRNUD As System.Windows.Forms.NumericUpDown
    Friend WithEvents XorRLab As System.Windows.Forms.Label
    Friend WithEvents CondNUD As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents RDCNUD As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents MediaLB As System.Windows.Forms.ListBox
    Friend WithEvents DelB As System.Windows.Forms.Button
    Friend WithEvents InsB As System.Windows.Forms.Button

End Class
