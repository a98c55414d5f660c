<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WiresFM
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
        Me.Y1NUD = New System.Windows.Forms.NumericUpDown()
        Me.X1NUD = New System.Windows.Forms.NumericUpDown()
        Me.SegsNUD = New System.Windows.Forms.NumericUpDown()
        Me.TagNUD = New System.Windows.Forms.NumericUpDown()
        Me.WireNoNUD = New System.Windows.Forms.NumericUpDown()
        Me.lab5 = New System.Windows.Forms.Label()
        Me.Lab4 = New System.Windows.Forms.Label()
        Me.Lab3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.WiresLB = New System.Windows.Forms.ListBox()
        Me.Z1NUD = New System.Windows.Forms.NumericUpDown()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Z2NUD = New System.Windows.Forms.NumericUpDown()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Y2NUD = New System.Windows.Forms.NumericUpDown()
        Me.X2NUD = New System.Windows.Forms.NumericUpDown()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.RadNUD = New System.Windows.Forms.NumericUpDown()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Const1Nud = New System.Windows.Forms.NumericUpDown()
        Me.TransformB = New System.Windows.Forms.Button()
        Me.Const2NUD = New System.Windows.Forms.NumericUpDown()
        Me.Var1Combo = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Var2Combo = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.MakeNUD = New System.Windows.Forms.NumericUpDown()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.FindNUD = New System.Windows.Forms.NumericUpDown()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.Y1NUD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.X1NUD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SegsNUD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TagNUD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WireNoNUD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Z1NUD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Z2NUD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Y2NUD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.X2NUD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadNUD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Const1Nud, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Const2NUD, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.MakeNUD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FindNUD, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(630, 340)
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
        Me.DelB.Location = New System.Drawing.Point(12, 345)
        Me.DelB.Name = "DelB"
        Me.DelB.Size = New System.Drawing.Size(75, 23)
        Me.DelB.TabIndex = 26
        Me.DelB.Text = "Delete Wire"
        Me.DelB.UseVisualStyleBackColor = True
        '
        'InsB
        '
        Me.InsB.Location = New System.Drawing.Point(9, 316)
        Me.InsB.Name = "InsB"
        Me.InsB.Size = New System.Drawing.Size(75, 23)
        Me.InsB.TabIndex = 25
        Me.InsB.Text = "Add Wire"
        Me.InsB.UseVisualStyleBackColor = True
        '
        'Y1NUD
        '
        Me.Y1NUD.DecimalPlaces = 4
        Me.Y1NUD.Location = New System.Drawing.Point(254, 22)
        Me.Y1NUD.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.Y1NUD.Minimum = New Decimal(New Integer() {1000000, 0, 0, -2147483648})
        Me.Y1NUD.Name = "Y1NUD"
        Me.Y1NUD.Size = New System.Drawing.Size(82, 20)
        Me.Y1NUD.TabIndex = 24
        '
        'X1NUD
        '
        Me.X1NUD.DecimalPlaces = 4
        Me.X1NUD.Location = New System.Drawing.Point(166, 22)
        Me.X1NUD.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.X1NUD.Minimum = New Decimal(New Integer() {1000000, 0, 0, -2147483648})
        Me.X1NUD.Name = "X1NUD"
        Me.X1NUD.Size = New System.Drawing.Size(82, 20)
        Me.X1NUD.TabIndex = 23
        '
        'SegsNUD
        '
        Me.SegsNUD.Location = New System.Drawing.Point(106, 22)
        Me.SegsNUD.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.SegsNUD.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.SegsNUD.Name = "SegsNUD"
        Me.SegsNUD.Size = New System.Drawing.Size(50, 20)
        Me.SegsNUD.TabIndex = 22
        Me.SegsNUD.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'TagNUD
        '
        Me.TagNUD.Location = New System.Drawing.Point(50, 22)
        Me.TagNUD.Name = "TagNUD"
        Me.TagNUD.Size = New System.Drawing.Size(46, 20)
        Me.TagNUD.TabIndex = 21
        Me.TagNUD.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'WireNoNUD
        '
        Me.WireNoNUD.Location = New System.Drawing.Point(2, 22)
        Me.WireNoNUD.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.WireNoNUD.Name = "WireNoNUD"
        Me.WireNoNUD.Size = New System.Drawing.Size(42, 20)
        Me.WireNoNUD.TabIndex = 20
        Me.WireNoNUD.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lab5
        '
        Me.lab5.AutoSize = True
        Me.lab5.Location = New System.Drawing.Point(279, 4)
        Me.lab5.Name = "lab5"
        Me.lab5.Size = New System.Drawing.Size(20, 13)
        Me.lab5.TabIndex = 19
        Me.lab5.Text = "Y1"
        '
        'Lab4
        '
        Me.Lab4.AutoSize = True
        Me.Lab4.Location = New System.Drawing.Point(193, 4)
        Me.Lab4.Name = "Lab4"
        Me.Lab4.Size = New System.Drawing.Size(20, 13)
        Me.Lab4.TabIndex = 18
        Me.Lab4.Text = "X1"
        '
        'Lab3
        '
        Me.Lab3.AutoSize = True
        Me.Lab3.Location = New System.Drawing.Point(103, 4)
        Me.Lab3.Name = "Lab3"
        Me.Lab3.Size = New System.Drawing.Size(54, 13)
        Me.Lab3.TabIndex = 17
        Me.Lab3.Text = "Segments"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(51, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(26, 13)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "Tag"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(-1, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(49, 13)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "Wire No."
        '
        'WiresLB
        '
        Me.WiresLB.FormattingEnabled = True
        Me.WiresLB.Location = New System.Drawing.Point(1, 48)
        Me.WiresLB.Name = "WiresLB"
        Me.WiresLB.Size = New System.Drawing.Size(779, 238)
        Me.WiresLB.TabIndex = 14
        '
        'Z1NUD
        '
        Me.Z1NUD.DecimalPlaces = 4
        Me.Z1NUD.Location = New System.Drawing.Point(342, 22)
        Me.Z1NUD.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.Z1NUD.Minimum = New Decimal(New Integer() {1000000, 0, 0, -2147483648})
        Me.Z1NUD.Name = "Z1NUD"
        Me.Z1NUD.Size = New System.Drawing.Size(79, 20)
        Me.Z1NUD.TabIndex = 29
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(361, 4)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(20, 13)
        Me.Label4.TabIndex = 27
        Me.Label4.Text = "Z1"
        '
        'Z2NUD
        '
        Me.Z2NUD.DecimalPlaces = 4
        Me.Z2NUD.Location = New System.Drawing.Point(603, 22)
        Me.Z2NUD.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.Z2NUD.Minimum = New Decimal(New Integer() {1000000, 0, 0, -2147483648})
        Me.Z2NUD.Name = "Z2NUD"
        Me.Z2NUD.Size = New System.Drawing.Size(79, 20)
        Me.Z2NUD.TabIndex = 35
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(622, 4)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(20, 13)
        Me.Label3.TabIndex = 34
        Me.Label3.Text = "Z2"
        '
        'Y2NUD
        '
        Me.Y2NUD.DecimalPlaces = 4
        Me.Y2NUD.Location = New System.Drawing.Point(515, 22)
        Me.Y2NUD.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.Y2NUD.Minimum = New Decimal(New Integer() {1000000, 0, 0, -2147483648})
        Me.Y2NUD.Name = "Y2NUD"
        Me.Y2NUD.Size = New System.Drawing.Size(82, 20)
        Me.Y2NUD.TabIndex = 33
        '
        'X2NUD
        '
        Me.X2NUD.DecimalPlaces = 4
        Me.X2NUD.Location = New System.Drawing.Point(427, 22)
        Me.X2NUD.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.X2NUD.Minimum = New Decimal(New Integer() {1000000, 0, 0, -2147483648})
        Me.X2NUD.Name = "X2NUD"
        Me.X2NUD.Size = New System.Drawing.Size(82, 20)
        Me.X2NUD.TabIndex = 32
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(540, 4)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(20, 13)
        Me.Label5.TabIndex = 31
        Me.Label5.Text = "Y2"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(454, 4)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(20, 13)
        Me.Label6.TabIndex = 30
        Me.Label6.Text = "X2"
        '
        'RadNUD
        '
        Me.RadNUD.DecimalPlaces = 4
        Me.RadNUD.Location = New System.Drawing.Point(697, 22)
        Me.RadNUD.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.RadNUD.Minimum = New Decimal(New Integer() {1, 0, 0, 262144})
        Me.RadNUD.Name = "RadNUD"
        Me.RadNUD.Size = New System.Drawing.Size(79, 20)
        Me.RadNUD.TabIndex = 36
        Me.RadNUD.Value = New Decimal(New Integer() {1, 0, 0, 262144})
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(717, 4)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(40, 13)
        Me.Label7.TabIndex = 37
        Me.Label7.Text = "Radius"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 292)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(119, 13)
        Me.Label8.TabIndex = 38
        Me.Label8.Text = "All dimensions in Metres"
        '
        'Const1Nud
        '
        Me.Const1Nud.DecimalPlaces = 4
        Me.Const1Nud.Location = New System.Drawing.Point(84, 32)
        Me.Const1Nud.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.Const1Nud.Name = "Const1Nud"
        Me.Const1Nud.Size = New System.Drawing.Size(58, 20)
        Me.Const1Nud.TabIndex = 39
        '
        'TransformB
        '
        Me.TransformB.Location = New System.Drawing.Point(233, 58)
        Me.TransformB.Name = "TransformB"
        Me.TransformB.Size = New System.Drawing.Size(75, 23)
        Me.TransformB.TabIndex = 42
        Me.TransformB.Text = "Transform"
        Me.TransformB.UseVisualStyleBackColor = True
        '
        'Const2NUD
        '
        Me.Const2NUD.DecimalPlaces = 4
        Me.Const2NUD.Location = New System.Drawing.Point(251, 32)
        Me.Const2NUD.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.Const2NUD.Name = "Const2NUD"
        Me.Const2NUD.Size = New System.Drawing.Size(58, 20)
        Me.Const2NUD.TabIndex = 41
        '
        'Var1Combo
        '
        Me.Var1Combo.AllowDrop = True
        Me.Var1Combo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Var1Combo.FormattingEnabled = True
        Me.Var1Combo.Location = New System.Drawing.Point(9, 32)
        Me.Var1Combo.Name = "Var1Combo"
        Me.Var1Combo.Size = New System.Drawing.Size(53, 21)
        Me.Var1Combo.TabIndex = 43
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 16)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(61, 13)
        Me.Label9.TabIndex = 44
        Me.Label9.Text = "Parameter1"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(68, 34)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(13, 13)
        Me.Label10.TabIndex = 45
        Me.Label10.Text = "="
        '
        'Var2Combo
        '
        Me.Var2Combo.AllowDrop = True
        Me.Var2Combo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Var2Combo.FormattingEnabled = True
        Me.Var2Combo.Location = New System.Drawing.Point(166, 32)
        Me.Var2Combo.Name = "Var2Combo"
        Me.Var2Combo.Size = New System.Drawing.Size(56, 21)
        Me.Var2Combo.TabIndex = 46
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(87, 16)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(40, 13)
        Me.Label11.TabIndex = 47
        Me.Label11.Text = "Const1"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(68, 16)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(13, 13)
        Me.Label12.TabIndex = 48
        Me.Label12.Text = "="
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(148, 35)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(12, 13)
        Me.Label13.TabIndex = 49
        Me.Label13.Text = "x"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(148, 16)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(12, 13)
        Me.Label14.TabIndex = 50
        Me.Label14.Text = "x"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(166, 16)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(61, 13)
        Me.Label15.TabIndex = 51
        Me.Label15.Text = "Parameter2"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(232, 35)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(13, 13)
        Me.Label16.TabIndex = 52
        Me.Label16.Text = "+"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(232, 16)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(13, 13)
        Me.Label17.TabIndex = 53
        Me.Label17.Text = "+"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(251, 16)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(40, 13)
        Me.Label18.TabIndex = 54
        Me.Label18.Text = "Const2"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Const2NUD)
        Me.GroupBox1.Controls.Add(Me.Label18)
        Me.GroupBox1.Controls.Add(Me.Const1Nud)
        Me.GroupBox1.Controls.Add(Me.Label17)
        Me.GroupBox1.Controls.Add(Me.TransformB)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.Var1Combo)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.Var2Combo)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Location = New System.Drawing.Point(131, 292)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(314, 88)
        Me.GroupBox1.TabIndex = 55
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Transformation"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.MakeNUD)
        Me.GroupBox2.Controls.Add(Me.Label19)
        Me.GroupBox2.Controls.Add(Me.FindNUD)
        Me.GroupBox2.Controls.Add(Me.Label20)
        Me.GroupBox2.Controls.Add(Me.Button1)
        Me.GroupBox2.Location = New System.Drawing.Point(452, 293)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(145, 87)
        Me.GroupBox2.TabIndex = 56
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Replace"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(52, 57)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "Replace"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'MakeNUD
        '
        Me.MakeNUD.DecimalPlaces = 4
        Me.MakeNUD.Location = New System.Drawing.Point(69, 31)
        Me.MakeNUD.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.MakeNUD.Name = "MakeNUD"
        Me.MakeNUD.Size = New System.Drawing.Size(58, 20)
        Me.MakeNUD.TabIndex = 56
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(74, 15)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(42, 13)
        Me.Label19.TabIndex = 58
        Me.Label19.Text = "Make it"
        '
        'FindNUD
        '
        Me.FindNUD.DecimalPlaces = 4
        Me.FindNUD.Location = New System.Drawing.Point(5, 31)
        Me.FindNUD.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.FindNUD.Name = "FindNUD"
        Me.FindNUD.Size = New System.Drawing.Size(58, 20)
        Me.FindNUD.TabIndex = 55
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(6, 15)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(27, 13)
        Me.Label20.TabIndex = 57
        Me.Label20.Text = "Find"
        '
        'WiresFM
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(788, 381)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.RadNUD)
        Me.Controls.Add(Me.Z2NUD)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Y2NUD)
        Me.Controls.Add(Me.X2NUD)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Z1NUD)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.DelB)
        Me.Controls.Add(Me.InsB)
        Me.Controls.Add(Me.Y1NUD)
        Me.Controls.Add(Me.X1NUD)
        Me.Controls.Add(Me.SegsNUD)
        Me.Controls.Add(Me.TagNUD)
        Me.Controls.Add(Me.WireNoNUD)
        Me.Controls.Add(Me.lab5)
        Me.Controls.Add(Me.Lab4)
        Me.Controls.Add(Me.Lab3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.WiresLB)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "WiresFM"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Wires"
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.Y1NUD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.X1NUD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SegsNUD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TagNUD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WireNoNUD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Z1NUD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Z2NUD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Y2NUD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.X2NUD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadNUD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Const1Nud, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Const2NUD, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.MakeNUD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FindNUD, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents DelB As System.Windows.Forms.Button
    Friend WithEvents InsB As System.Windows.Forms.Button
    Friend WithEvents Y1NUD As System.Windows.Forms.NumericUpDown
    Friend WithEvents X1NUD As System.Windows.Forms.NumericUpDown
    Friend WithEvents SegsNUD As System.Windows.Forms.NumericUpDown
    Friend WithEvents TagNUD As System.Windows.Forms.NumericUpDown
    Friend WithEvents WireNoNUD As System.Windows.Forms.NumericUpDown
    Friend WithEvents lab5 As System.Windows.Forms.Label
    Friend WithEvents Lab4 As System.Windows.Forms.Label
    Friend WithEvents Lab3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents WiresLB As System.Windows.Forms.ListBox
    Friend WithEvents Z1NUD As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Z2NUD As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Y2NUD As System.Windows.Forms.NumericUpDown
    Friend WithEvents X2NUD As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents RadNUD As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Const1Nud As System.Windows.Forms.NumericUpDown
    Friend WithEvents TransformB As System.Windows.Forms.Button
    Friend WithEvents Const2NUD As System.Windows.Forms.NumericUpDown
    Friend WithEvents Var1Combo As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Var2Combo As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents MakeNUD As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents FindNUD As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button

End Class
