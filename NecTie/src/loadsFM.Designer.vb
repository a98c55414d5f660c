<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class loadsFM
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
        Me.DelB = New System.Windows.Forms.Button()
        Me.InsB = New System.Windows.Forms.Button()
        Me.ReaNUD = New System.Windows.Forms.NumericUpDown()
        Me.ResNUD = New System.Windows.Forms.NumericUpDown()
        Me.PPosNUD = New System.Windows.Forms.NumericUpDown()
        Me.WireNoNUD = New System.Windows.Forms.NumericUpDown()
        Me.LoadNoNUD = New System.Windows.Forms.NumericUpDown()
        Me.Imaglab = New System.Windows.Forms.Label()
        Me.RealLab = New System.Windows.Forms.Label()
        Me.Lab3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LoadLB = New System.Windows.Forms.ListBox()
        Me.SDomOrderNUD = New System.Windows.Forms.NumericUpDown()
        Me.ordlab = New System.Windows.Forms.Label()
        Me.SOHSB = New System.Windows.Forms.HScrollBar()
        Me.Scoefflab = New System.Windows.Forms.Label()
        Me.CapNUD = New System.Windows.Forms.NumericUpDown()
        Me.IndNUD = New System.Windows.Forms.NumericUpDown()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.DenNUD = New System.Windows.Forms.NumericUpDown()
        Me.NumNUD = New System.Windows.Forms.NumericUpDown()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.LoadTypeCB = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.CommentTB = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.ReaNUD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ResNUD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PPosNUD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WireNoNUD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LoadNoNUD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SDomOrderNUD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CapNUD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IndNUD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DenNUD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumNUD, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(658, 261)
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
        'DelB
        '
        Me.DelB.Location = New System.Drawing.Point(82, 261)
        Me.DelB.Name = "DelB"
        Me.DelB.Size = New System.Drawing.Size(75, 23)
        Me.DelB.TabIndex = 26
        Me.DelB.Text = "Delete"
        Me.DelB.UseVisualStyleBackColor = True
        '
        'InsB
        '
        Me.InsB.Location = New System.Drawing.Point(1, 261)
        Me.InsB.Name = "InsB"
        Me.InsB.Size = New System.Drawing.Size(75, 23)
        Me.InsB.TabIndex = 25
        Me.InsB.Text = "Add"
        Me.InsB.UseVisualStyleBackColor = True
        '
        'ReaNUD
        '
        Me.ReaNUD.DecimalPlaces = 3
        Me.ReaNUD.Location = New System.Drawing.Point(343, 54)
        Me.ReaNUD.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.ReaNUD.Minimum = New Decimal(New Integer() {1000000, 0, 0, -2147483648})
        Me.ReaNUD.Name = "ReaNUD"
        Me.ReaNUD.Size = New System.Drawing.Size(70, 20)
        Me.ReaNUD.TabIndex = 24
        '
        'ResNUD
        '
        Me.ResNUD.DecimalPlaces = 6
        Me.ResNUD.Location = New System.Drawing.Point(257, 53)
        Me.ResNUD.Maximum = New Decimal(New Integer() {100000000, 0, 0, 0})
        Me.ResNUD.Name = "ResNUD"
        Me.ResNUD.Size = New System.Drawing.Size(80, 20)
        Me.ResNUD.TabIndex = 23
        '
        'PPosNUD
        '
        Me.PPosNUD.Location = New System.Drawing.Point(101, 53)
        Me.PPosNUD.Name = "PPosNUD"
        Me.PPosNUD.Size = New System.Drawing.Size(50, 20)
        Me.PPosNUD.TabIndex = 22
        Me.PPosNUD.Value = New Decimal(New Integer() {50, 0, 0, 0})
        '
        'WireNoNUD
        '
        Me.WireNoNUD.Location = New System.Drawing.Point(49, 53)
        Me.WireNoNUD.Name = "WireNoNUD"
        Me.WireNoNUD.Size = New System.Drawing.Size(46, 20)
        Me.WireNoNUD.TabIndex = 21
        Me.WireNoNUD.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'LoadNoNUD
        '
        Me.LoadNoNUD.Location = New System.Drawing.Point(1, 53)
        Me.LoadNoNUD.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.LoadNoNUD.Name = "LoadNoNUD"
        Me.LoadNoNUD.Size = New System.Drawing.Size(42, 20)
        Me.LoadNoNUD.TabIndex = 20
        Me.LoadNoNUD.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Imaglab
        '
        Me.Imaglab.AutoSize = True
        Me.Imaglab.Location = New System.Drawing.Point(340, 37)
        Me.Imaglab.Name = "Imaglab"
        Me.Imaglab.Size = New System.Drawing.Size(60, 13)
        Me.Imaglab.TabIndex = 19
        Me.Imaglab.Text = "Reactance"
        '
        'RealLab
        '
        Me.RealLab.AutoSize = True
        Me.RealLab.Location = New System.Drawing.Point(254, 37)
        Me.RealLab.Name = "RealLab"
        Me.RealLab.Size = New System.Drawing.Size(60, 13)
        Me.RealLab.TabIndex = 18
        Me.RealLab.Text = "Resistance"
        '
        'Lab3
        '
        Me.Lab3.AutoSize = True
        Me.Lab3.Location = New System.Drawing.Point(96, 39)
        Me.Lab3.Name = "Lab3"
        Me.Lab3.Size = New System.Drawing.Size(55, 13)
        Me.Lab3.TabIndex = 17
        Me.Lab3.Text = "Position %"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(47, 39)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(29, 13)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "Wire"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(-2, 39)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(51, 13)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "Load No."
        '
        'LoadLB
        '
        Me.LoadLB.FormattingEnabled = True
        Me.LoadLB.Location = New System.Drawing.Point(1, 79)
        Me.LoadLB.Name = "LoadLB"
        Me.LoadLB.Size = New System.Drawing.Size(812, 173)
        Me.LoadLB.TabIndex = 14
        '
        'SDomOrderNUD
        '
        Me.SDomOrderNUD.Location = New System.Drawing.Point(571, 54)
        Me.SDomOrderNUD.Name = "SDomOrderNUD"
        Me.SDomOrderNUD.Size = New System.Drawing.Size(35, 20)
        Me.SDomOrderNUD.TabIndex = 32
        '
        'ordlab
        '
        Me.ordlab.Location = New System.Drawing.Point(571, 23)
        Me.ordlab.Name = "ordlab"
        Me.ordlab.Size = New System.Drawing.Size(35, 29)
        Me.ordlab.TabIndex = 33
        Me.ordlab.Text = "S Order"
        '
        'SOHSB
        '
        Me.SOHSB.LargeChange = 1
        Me.SOHSB.Location = New System.Drawing.Point(612, 19)
        Me.SOHSB.Name = "SOHSB"
        Me.SOHSB.Size = New System.Drawing.Size(195, 20)
        Me.SOHSB.TabIndex = 34
        '
        'Scoefflab
        '
        Me.Scoefflab.AutoSize = True
        Me.Scoefflab.Location = New System.Drawing.Point(642, 6)
        Me.Scoefflab.Name = "Scoefflab"
        Me.Scoefflab.Size = New System.Drawing.Size(26, 13)
        Me.Scoefflab.TabIndex = 37
        Me.Scoefflab.Text = "S^0"
        '
        'CapNUD
        '
        Me.CapNUD.DecimalPlaces = 3
        Me.CapNUD.Location = New System.Drawing.Point(495, 54)
        Me.CapNUD.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.CapNUD.Name = "CapNUD"
        Me.CapNUD.Size = New System.Drawing.Size(70, 20)
        Me.CapNUD.TabIndex = 41
        '
        'IndNUD
        '
        Me.IndNUD.DecimalPlaces = 3
        Me.IndNUD.Location = New System.Drawing.Point(419, 54)
        Me.IndNUD.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.IndNUD.Name = "IndNUD"
        Me.IndNUD.Size = New System.Drawing.Size(70, 20)
        Me.IndNUD.TabIndex = 40
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(492, 37)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(47, 13)
        Me.Label3.TabIndex = 39
        Me.Label3.Text = "Cap. pF)"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(416, 37)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(48, 13)
        Me.Label4.TabIndex = 38
        Me.Label4.Text = "Ind. (uH)"
        '
        'DenNUD
        '
        Me.DenNUD.DecimalPlaces = 11
        Me.DenNUD.Location = New System.Drawing.Point(717, 55)
        Me.DenNUD.Maximum = New Decimal(New Integer() {100000000, 0, 0, 0})
        Me.DenNUD.Minimum = New Decimal(New Integer() {1000000, 0, 0, -2147483648})
        Me.DenNUD.Name = "DenNUD"
        Me.DenNUD.Size = New System.Drawing.Size(96, 20)
        Me.DenNUD.TabIndex = 45
        '
        'NumNUD
        '
        Me.NumNUD.DecimalPlaces = 9
        Me.NumNUD.Location = New System.Drawing.Point(615, 55)
        Me.NumNUD.Maximum = New Decimal(New Integer() {100000000, 0, 0, 0})
        Me.NumNUD.Minimum = New Decimal(New Integer() {1000000, 0, 0, -2147483648})
        Me.NumNUD.Name = "NumNUD"
        Me.NumNUD.Size = New System.Drawing.Size(96, 20)
        Me.NumNUD.TabIndex = 44
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(714, 37)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(67, 13)
        Me.Label5.TabIndex = 43
        Me.Label5.Text = "Denominator"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(612, 39)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(56, 13)
        Me.Label6.TabIndex = 42
        Me.Label6.Text = "Numerator"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(166, 37)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(58, 13)
        Me.Label7.TabIndex = 46
        Me.Label7.Text = "Load Type"
        '
        'LoadTypeCB
        '
        Me.LoadTypeCB.FormattingEnabled = True
        Me.LoadTypeCB.Location = New System.Drawing.Point(160, 53)
        Me.LoadTypeCB.Name = "LoadTypeCB"
        Me.LoadTypeCB.Size = New System.Drawing.Size(91, 21)
        Me.LoadTypeCB.TabIndex = 47
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(674, 6)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(40, 13)
        Me.Label8.TabIndex = 48
        Me.Label8.Text = "Coeffs."
        '
        'CommentTB
        '
        Me.CommentTB.Location = New System.Drawing.Point(63, 12)
        Me.CommentTB.Name = "CommentTB"
        Me.CommentTB.Size = New System.Drawing.Size(502, 20)
        Me.CommentTB.TabIndex = 49
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(13, 18)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(51, 13)
        Me.Label9.TabIndex = 50
        Me.Label9.Text = "Comment"
        '
        'loadsFM
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(816, 302)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.CommentTB)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.LoadTypeCB)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.DenNUD)
        Me.Controls.Add(Me.NumNUD)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.CapNUD)
        Me.Controls.Add(Me.IndNUD)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Scoefflab)
        Me.Controls.Add(Me.SOHSB)
        Me.Controls.Add(Me.ordlab)
        Me.Controls.Add(Me.SDomOrderNUD)
        Me.Controls.Add(Me.DelB)
        Me.Controls.Add(Me.InsB)
        Me.Controls.Add(Me.ReaNUD)
        Me.Controls.Add(Me.ResNUD)
        Me.Controls.Add(Me.PPosNUD)
        Me.Controls.Add(Me.WireNoNUD)
        Me.Controls.Add(Me.LoadNoNUD)
        Me.Controls.Add(Me.Imaglab)
        Me.Controls.Add(Me.RealLab)
        Me.Controls.Add(Me.Lab3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LoadLB)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "loadsFM"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Loads"
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.ReaNUD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ResNUD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PPosNUD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WireNoNUD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LoadNoNUD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SDomOrderNUD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CapNUD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IndNUD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DenNUD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumNUD, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents DelB As System.Windows.Forms.Button
    Friend WithEvents InsB As System.Windows.Forms.Button
    Friend WithEvents ReaNUD As System.Windows.Forms.NumericUpDown
    Friend WithEvents ResNUD As System.Windows.Forms.NumericUpDown
    Friend WithEvents PPosNUD As System.Windows.Forms.NumericUpDown
    Friend WithEvents WireNoNUD As System.Windows.Forms.NumericUpDown
    Friend WithEvents LoadNoNUD As System.Windows.Forms.NumericUpDown
    Friend WithEvents Imaglab As System.Windows.Forms.Label
    Friend WithEvents RealLab As System.Windows.Forms.Label
    Friend WithEvents Lab3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LoadLB As System.Windows.Forms.ListBox
    Friend WithEvents SDomOrderNUD As System.Windows.Forms.NumericUpDown
    Friend WithEvents ordlab As System.Windows.Forms.Label
    Friend WithEvents SOHSB As System.Windows.Forms.HScrollBar
    Friend WithEvents Scoefflab As System.Windows.Forms.Label
    Friend WithEvents CapNUD As System.Windows.Forms.NumericUpDown
    Friend WithEvents IndNUD As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents DenNUD As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumNUD As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents LoadTypeCB As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents CommentTB As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
End Class
