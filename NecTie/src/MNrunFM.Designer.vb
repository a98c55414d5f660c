<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MNrunFM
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
        Me.ConsoleTB = New System.Windows.Forms.TextBox()
        Me.BrowseB = New System.Windows.Forms.Button()
        Me.FileTB = New System.Windows.Forms.TextBox()
        Me.OutputCB = New System.Windows.Forms.CheckBox()
        Me.CalcB = New System.Windows.Forms.Button()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.CBrowseB = New System.Windows.Forms.Button()
        Me.CFileTB = New System.Windows.Forms.TextBox()
        Me.COutputCB = New System.Windows.Forms.CheckBox()
        Me.NFCalcB = New System.Windows.Forms.Button()
        Me.FFCalcB = New System.Windows.Forms.Button()
        Me.BeginB = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.PatViewB = New System.Windows.Forms.Button()
        Me.FFBrowseB = New System.Windows.Forms.Button()
        Me.FFFileTB = New System.Windows.Forms.TextBox()
        Me.FFFileCB = New System.Windows.Forms.CheckBox()
        Me.VPMGB = New System.Windows.Forms.GroupBox()
        Me.FFUCPCB = New System.Windows.Forms.CheckBox()
        Me.FFPWRNUD = New System.Windows.Forms.NumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.FFRadDNUD = New System.Windows.Forms.NumericUpDown()
        Me.DBIGB = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.AANumNUD = New System.Windows.Forms.NumericUpDown()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ZANumNUD = New System.Windows.Forms.NumericUpDown()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.AAIncNUD = New System.Windows.Forms.NumericUpDown()
        Me.ZAInitNUD = New System.Windows.Forms.NumericUpDown()
        Me.ZAIncNUD = New System.Windows.Forms.NumericUpDown()
        Me.AAInitNUD = New System.Windows.Forms.NumericUpDown()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.DBIRB = New System.Windows.Forms.RadioButton()
        Me.VPMRB = New System.Windows.Forms.RadioButton()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.NFBrowseB = New System.Windows.Forms.Button()
        Me.NFFileTB = New System.Windows.Forms.TextBox()
        Me.NFFileCB = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.NFUCPCB = New System.Windows.Forms.CheckBox()
        Me.NFPWRNUD = New System.Windows.Forms.NumericUpDown()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.ZCONumbNUD = New System.Windows.Forms.NumericUpDown()
        Me.ZCOInitNUD = New System.Windows.Forms.NumericUpDown()
        Me.ZCOIncrNUD = New System.Windows.Forms.NumericUpDown()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.YCONumbNUD = New System.Windows.Forms.NumericUpDown()
        Me.YCOInitNUD = New System.Windows.Forms.NumericUpDown()
        Me.YCOIncrNUD = New System.Windows.Forms.NumericUpDown()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.XCONumbNUD = New System.Windows.Forms.NumericUpDown()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.XCOInitNUD = New System.Windows.Forms.NumericUpDown()
        Me.XCOIncrNUD = New System.Windows.Forms.NumericUpDown()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.EFieldRB = New System.Windows.Forms.RadioButton()
        Me.MFieldRB = New System.Windows.Forms.RadioButton()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.VPMGB.SuspendLayout()
        CType(Me.FFPWRNUD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FFRadDNUD, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DBIGB.SuspendLayout()
        CType(Me.AANumNUD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ZANumNUD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AAIncNUD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ZAInitNUD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ZAIncNUD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AAInitNUD, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.NFPWRNUD, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.ZCONumbNUD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ZCOInitNUD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ZCOIncrNUD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.YCONumbNUD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.YCOInitNUD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.YCOIncrNUD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.XCONumbNUD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.XCOInitNUD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.XCOIncrNUD, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(543, 553)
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
        'ConsoleTB
        '
        Me.ConsoleTB.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ConsoleTB.Font = New System.Drawing.Font("Courier New", 10.0!)
        Me.ConsoleTB.Location = New System.Drawing.Point(0, 215)
        Me.ConsoleTB.Multiline = True
        Me.ConsoleTB.Name = "ConsoleTB"
        Me.ConsoleTB.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.ConsoleTB.Size = New System.Drawing.Size(695, 338)
        Me.ConsoleTB.TabIndex = 15
        '
        'BrowseB
        '
        Me.BrowseB.Enabled = False
        Me.BrowseB.Location = New System.Drawing.Point(543, 76)
        Me.BrowseB.Name = "BrowseB"
        Me.BrowseB.Size = New System.Drawing.Size(52, 23)
        Me.BrowseB.TabIndex = 14
        Me.BrowseB.Text = "Browse"
        Me.BrowseB.UseVisualStyleBackColor = True
        '
        'FileTB
        '
        Me.FileTB.Enabled = False
        Me.FileTB.Location = New System.Drawing.Point(12, 79)
        Me.FileTB.Name = "FileTB"
        Me.FileTB.Size = New System.Drawing.Size(510, 20)
        Me.FileTB.TabIndex = 13
        Me.FileTB.Text = "MNFile.out"
        '
        'OutputCB
        '
        Me.OutputCB.AutoSize = True
        Me.OutputCB.Location = New System.Drawing.Point(12, 33)
        Me.OutputCB.Name = "OutputCB"
        Me.OutputCB.Size = New System.Drawing.Size(185, 17)
        Me.OutputCB.TabIndex = 12
        Me.OutputCB.Text = "Output to file ( as well as screen)?"
        Me.OutputCB.UseVisualStyleBackColor = True
        '
        'CalcB
        '
        Me.CalcB.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CalcB.Location = New System.Drawing.Point(543, 123)
        Me.CalcB.Name = "CalcB"
        Me.CalcB.Size = New System.Drawing.Size(75, 23)
        Me.CalcB.TabIndex = 11
        Me.CalcB.Text = "Calculate"
        Me.CalcB.UseVisualStyleBackColor = True
        '
        'SaveFileDialog1
        '
        '
        'CBrowseB
        '
        Me.CBrowseB.Enabled = False
        Me.CBrowseB.Location = New System.Drawing.Point(543, 71)
        Me.CBrowseB.Name = "CBrowseB"
        Me.CBrowseB.Size = New System.Drawing.Size(52, 23)
        Me.CBrowseB.TabIndex = 17
        Me.CBrowseB.Text = "Browse"
        Me.CBrowseB.UseVisualStyleBackColor = True
        '
        'CFileTB
        '
        Me.CFileTB.Enabled = False
        Me.CFileTB.Location = New System.Drawing.Point(12, 73)
        Me.CFileTB.Name = "CFileTB"
        Me.CFileTB.Size = New System.Drawing.Size(511, 20)
        Me.CFileTB.TabIndex = 16
        Me.CFileTB.Text = "CurFile.out"
        '
        'COutputCB
        '
        Me.COutputCB.AutoSize = True
        Me.COutputCB.Location = New System.Drawing.Point(12, 28)
        Me.COutputCB.Name = "COutputCB"
        Me.COutputCB.Size = New System.Drawing.Size(127, 17)
        Me.COutputCB.TabIndex = 15
        Me.COutputCB.Text = "Save Currents to file?"
        Me.COutputCB.UseVisualStyleBackColor = True
        '
        'NFCalcB
        '
        Me.NFCalcB.Location = New System.Drawing.Point(611, 155)
        Me.NFCalcB.Name = "NFCalcB"
        Me.NFCalcB.Size = New System.Drawing.Size(75, 23)
        Me.NFCalcB.TabIndex = 0
        Me.NFCalcB.Text = "Calculate"
        Me.NFCalcB.UseVisualStyleBackColor = True
        '
        'FFCalcB
        '
        Me.FFCalcB.Location = New System.Drawing.Point(611, 152)
        Me.FFCalcB.Name = "FFCalcB"
        Me.FFCalcB.Size = New System.Drawing.Size(75, 23)
        Me.FFCalcB.TabIndex = 1
        Me.FFCalcB.Text = "Calculate"
        Me.FFCalcB.UseVisualStyleBackColor = True
        '
        'BeginB
        '
        Me.BeginB.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BeginB.Location = New System.Drawing.Point(543, 125)
        Me.BeginB.Name = "BeginB"
        Me.BeginB.Size = New System.Drawing.Size(75, 23)
        Me.BeginB.TabIndex = 15
        Me.BeginB.Text = "Begin"
        Me.BeginB.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Location = New System.Drawing.Point(-4, 3)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(703, 210)
        Me.TabControl1.TabIndex = 20
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Button1)
        Me.TabPage1.Controls.Add(Me.BrowseB)
        Me.TabPage1.Controls.Add(Me.BeginB)
        Me.TabPage1.Controls.Add(Me.FileTB)
        Me.TabPage1.Controls.Add(Me.OutputCB)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(695, 184)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Overall"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(259, 124)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(149, 23)
        Me.Button1.TabIndex = 16
        Me.Button1.Text = "Low Frequency Test"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.CBrowseB)
        Me.TabPage2.Controls.Add(Me.CalcB)
        Me.TabPage2.Controls.Add(Me.CFileTB)
        Me.TabPage2.Controls.Add(Me.COutputCB)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(695, 184)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Currents"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.PatViewB)
        Me.TabPage3.Controls.Add(Me.FFBrowseB)
        Me.TabPage3.Controls.Add(Me.FFFileTB)
        Me.TabPage3.Controls.Add(Me.FFFileCB)
        Me.TabPage3.Controls.Add(Me.VPMGB)
        Me.TabPage3.Controls.Add(Me.DBIGB)
        Me.TabPage3.Controls.Add(Me.GroupBox1)
        Me.TabPage3.Controls.Add(Me.FFCalcB)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(695, 184)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Far Field"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'PatViewB
        '
        Me.PatViewB.Enabled = False
        Me.PatViewB.Location = New System.Drawing.Point(305, 72)
        Me.PatViewB.Name = "PatViewB"
        Me.PatViewB.Size = New System.Drawing.Size(55, 40)
        Me.PatViewB.TabIndex = 25
        Me.PatViewB.Text = "View Pattern"
        Me.PatViewB.UseVisualStyleBackColor = True
        '
        'FFBrowseB
        '
        Me.FFBrowseB.Enabled = False
        Me.FFBrowseB.Location = New System.Drawing.Point(546, 152)
        Me.FFBrowseB.Name = "FFBrowseB"
        Me.FFBrowseB.Size = New System.Drawing.Size(52, 23)
        Me.FFBrowseB.TabIndex = 24
        Me.FFBrowseB.Text = "Browse"
        Me.FFBrowseB.UseVisualStyleBackColor = True
        '
        'FFFileTB
        '
        Me.FFFileTB.Enabled = False
        Me.FFFileTB.Location = New System.Drawing.Point(138, 152)
        Me.FFFileTB.Name = "FFFileTB"
        Me.FFFileTB.Size = New System.Drawing.Size(402, 20)
        Me.FFFileTB.TabIndex = 23
        Me.FFFileTB.Text = "FFFile.out"
        '
        'FFFileCB
        '
        Me.FFFileCB.AutoSize = True
        Me.FFFileCB.Location = New System.Drawing.Point(6, 156)
        Me.FFFileCB.Name = "FFFileCB"
        Me.FFFileCB.Size = New System.Drawing.Size(110, 17)
        Me.FFFileCB.TabIndex = 22
        Me.FFFileCB.Text = "Save Field to file?"
        Me.FFFileCB.UseVisualStyleBackColor = True
        '
        'VPMGB
        '
        Me.VPMGB.Controls.Add(Me.FFUCPCB)
        Me.VPMGB.Controls.Add(Me.FFPWRNUD)
        Me.VPMGB.Controls.Add(Me.Label1)
        Me.VPMGB.Controls.Add(Me.Label2)
        Me.VPMGB.Controls.Add(Me.FFRadDNUD)
        Me.VPMGB.Enabled = False
        Me.VPMGB.Location = New System.Drawing.Point(367, 46)
        Me.VPMGB.Name = "VPMGB"
        Me.VPMGB.Size = New System.Drawing.Size(319, 100)
        Me.VPMGB.TabIndex = 21
        Me.VPMGB.TabStop = False
        Me.VPMGB.Text = "For Electric Field ( Volts/ Metre)"
        '
        'FFUCPCB
        '
        Me.FFUCPCB.AutoSize = True
        Me.FFUCPCB.Checked = True
        Me.FFUCPCB.CheckState = System.Windows.Forms.CheckState.Checked
        Me.FFUCPCB.Location = New System.Drawing.Point(137, 18)
        Me.FFUCPCB.Name = "FFUCPCB"
        Me.FFUCPCB.Size = New System.Drawing.Size(131, 17)
        Me.FFUCPCB.TabIndex = 9
        Me.FFUCPCB.Text = "Use Calculated Power"
        Me.FFUCPCB.UseVisualStyleBackColor = True
        '
        'FFPWRNUD
        '
        Me.FFPWRNUD.DecimalPlaces = 3
        Me.FFPWRNUD.Enabled = False
        Me.FFPWRNUD.Location = New System.Drawing.Point(137, 36)
        Me.FFPWRNUD.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.FFPWRNUD.Name = "FFPWRNUD"
        Me.FFPWRNUD.Size = New System.Drawing.Size(120, 20)
        Me.FFPWRNUD.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 38)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(103, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Power Level (Watts)"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 66)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(123, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Radial Distance (Metres)"
        '
        'FFRadDNUD
        '
        Me.FFRadDNUD.DecimalPlaces = 3
        Me.FFRadDNUD.Location = New System.Drawing.Point(137, 62)
        Me.FFRadDNUD.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.FFRadDNUD.Name = "FFRadDNUD"
        Me.FFRadDNUD.Size = New System.Drawing.Size(120, 20)
        Me.FFRadDNUD.TabIndex = 7
        Me.FFRadDNUD.Value = New Decimal(New Integer() {1000, 0, 0, 0})
        '
        'DBIGB
        '
        Me.DBIGB.Controls.Add(Me.Label6)
        Me.DBIGB.Controls.Add(Me.Label7)
        Me.DBIGB.Controls.Add(Me.Label3)
        Me.DBIGB.Controls.Add(Me.AANumNUD)
        Me.DBIGB.Controls.Add(Me.Label4)
        Me.DBIGB.Controls.Add(Me.ZANumNUD)
        Me.DBIGB.Controls.Add(Me.Label5)
        Me.DBIGB.Controls.Add(Me.AAIncNUD)
        Me.DBIGB.Controls.Add(Me.ZAInitNUD)
        Me.DBIGB.Controls.Add(Me.ZAIncNUD)
        Me.DBIGB.Controls.Add(Me.AAInitNUD)
        Me.DBIGB.Location = New System.Drawing.Point(6, 46)
        Me.DBIGB.Name = "DBIGB"
        Me.DBIGB.Size = New System.Drawing.Size(293, 100)
        Me.DBIGB.TabIndex = 20
        Me.DBIGB.TabStop = False
        Me.DBIGB.Text = "Angles in Degrees"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(17, 40)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(67, 13)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "Zenith Angle"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(17, 66)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(74, 13)
        Me.Label7.TabIndex = 19
        Me.Label7.Text = "Azimuth Angle"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(94, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(31, 13)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Initial"
        '
        'AANumNUD
        '
        Me.AANumNUD.Location = New System.Drawing.Point(222, 64)
        Me.AANumNUD.Maximum = New Decimal(New Integer() {3600, 0, 0, 0})
        Me.AANumNUD.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.AANumNUD.Name = "AANumNUD"
        Me.AANumNUD.Size = New System.Drawing.Size(52, 20)
        Me.AANumNUD.TabIndex = 18
        Me.AANumNUD.Value = New Decimal(New Integer() {37, 0, 0, 0})
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(153, 22)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(54, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Increment"
        '
        'ZANumNUD
        '
        Me.ZANumNUD.Location = New System.Drawing.Point(222, 38)
        Me.ZANumNUD.Maximum = New Decimal(New Integer() {3600, 0, 0, 0})
        Me.ZANumNUD.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ZANumNUD.Name = "ZANumNUD"
        Me.ZANumNUD.Size = New System.Drawing.Size(52, 20)
        Me.ZANumNUD.TabIndex = 17
        Me.ZANumNUD.Value = New Decimal(New Integer() {19, 0, 0, 0})
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(219, 22)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(44, 13)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Number"
        '
        'AAIncNUD
        '
        Me.AAIncNUD.DecimalPlaces = 1
        Me.AAIncNUD.Location = New System.Drawing.Point(155, 64)
        Me.AAIncNUD.Maximum = New Decimal(New Integer() {180, 0, 0, 0})
        Me.AAIncNUD.Minimum = New Decimal(New Integer() {180, 0, 0, -2147483648})
        Me.AAIncNUD.Name = "AAIncNUD"
        Me.AAIncNUD.Size = New System.Drawing.Size(52, 20)
        Me.AAIncNUD.TabIndex = 16
        Me.AAIncNUD.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'ZAInitNUD
        '
        Me.ZAInitNUD.DecimalPlaces = 1
        Me.ZAInitNUD.Location = New System.Drawing.Point(97, 38)
        Me.ZAInitNUD.Maximum = New Decimal(New Integer() {360, 0, 0, 0})
        Me.ZAInitNUD.Minimum = New Decimal(New Integer() {360, 0, 0, -2147483648})
        Me.ZAInitNUD.Name = "ZAInitNUD"
        Me.ZAInitNUD.Size = New System.Drawing.Size(52, 20)
        Me.ZAInitNUD.TabIndex = 13
        '
        'ZAIncNUD
        '
        Me.ZAIncNUD.DecimalPlaces = 1
        Me.ZAIncNUD.Location = New System.Drawing.Point(155, 38)
        Me.ZAIncNUD.Maximum = New Decimal(New Integer() {180, 0, 0, 0})
        Me.ZAIncNUD.Minimum = New Decimal(New Integer() {180, 0, 0, -2147483648})
        Me.ZAIncNUD.Name = "ZAIncNUD"
        Me.ZAIncNUD.Size = New System.Drawing.Size(52, 20)
        Me.ZAIncNUD.TabIndex = 15
        Me.ZAIncNUD.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'AAInitNUD
        '
        Me.AAInitNUD.DecimalPlaces = 1
        Me.AAInitNUD.Location = New System.Drawing.Point(97, 64)
        Me.AAInitNUD.Maximum = New Decimal(New Integer() {360, 0, 0, 0})
        Me.AAInitNUD.Minimum = New Decimal(New Integer() {360, 0, 0, -2147483648})
        Me.AAInitNUD.Name = "AAInitNUD"
        Me.AAInitNUD.Size = New System.Drawing.Size(52, 20)
        Me.AAInitNUD.TabIndex = 14
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.DBIRB)
        Me.GroupBox1.Controls.Add(Me.VPMRB)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(293, 34)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Pattern"
        '
        'DBIRB
        '
        Me.DBIRB.AutoSize = True
        Me.DBIRB.Checked = True
        Me.DBIRB.Location = New System.Drawing.Point(50, 11)
        Me.DBIRB.Name = "DBIRB"
        Me.DBIRB.Size = New System.Drawing.Size(41, 17)
        Me.DBIRB.TabIndex = 2
        Me.DBIRB.TabStop = True
        Me.DBIRB.Text = "dBI"
        Me.DBIRB.UseVisualStyleBackColor = True
        '
        'VPMRB
        '
        Me.VPMRB.AutoSize = True
        Me.VPMRB.Location = New System.Drawing.Point(127, 11)
        Me.VPMRB.Name = "VPMRB"
        Me.VPMRB.Size = New System.Drawing.Size(80, 17)
        Me.VPMRB.TabIndex = 3
        Me.VPMRB.Text = "Volts/Metre"
        Me.VPMRB.UseVisualStyleBackColor = True
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.NFBrowseB)
        Me.TabPage4.Controls.Add(Me.NFFileTB)
        Me.TabPage4.Controls.Add(Me.NFFileCB)
        Me.TabPage4.Controls.Add(Me.GroupBox2)
        Me.TabPage4.Controls.Add(Me.GroupBox3)
        Me.TabPage4.Controls.Add(Me.GroupBox4)
        Me.TabPage4.Controls.Add(Me.NFCalcB)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(695, 184)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Near Field"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'NFBrowseB
        '
        Me.NFBrowseB.Enabled = False
        Me.NFBrowseB.Location = New System.Drawing.Point(543, 155)
        Me.NFBrowseB.Name = "NFBrowseB"
        Me.NFBrowseB.Size = New System.Drawing.Size(52, 23)
        Me.NFBrowseB.TabIndex = 30
        Me.NFBrowseB.Text = "Browse"
        Me.NFBrowseB.UseVisualStyleBackColor = True
        '
        'NFFileTB
        '
        Me.NFFileTB.Enabled = False
        Me.NFFileTB.Location = New System.Drawing.Point(119, 158)
        Me.NFFileTB.Name = "NFFileTB"
        Me.NFFileTB.Size = New System.Drawing.Size(418, 20)
        Me.NFFileTB.TabIndex = 29
        Me.NFFileTB.Text = "NFFile.out"
        '
        'NFFileCB
        '
        Me.NFFileCB.AutoSize = True
        Me.NFFileCB.Location = New System.Drawing.Point(12, 160)
        Me.NFFileCB.Name = "NFFileCB"
        Me.NFFileCB.Size = New System.Drawing.Size(110, 17)
        Me.NFFileCB.TabIndex = 28
        Me.NFFileCB.Text = "Save Field to file?"
        Me.NFFileCB.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.NFUCPCB)
        Me.GroupBox2.Controls.Add(Me.NFPWRNUD)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Location = New System.Drawing.Point(326, 46)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(295, 100)
        Me.GroupBox2.TabIndex = 27
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Power Levels"
        '
        'NFUCPCB
        '
        Me.NFUCPCB.AutoSize = True
        Me.NFUCPCB.Checked = True
        Me.NFUCPCB.CheckState = System.Windows.Forms.CheckState.Checked
        Me.NFUCPCB.Location = New System.Drawing.Point(147, 34)
        Me.NFUCPCB.Name = "NFUCPCB"
        Me.NFUCPCB.Size = New System.Drawing.Size(131, 17)
        Me.NFUCPCB.TabIndex = 7
        Me.NFUCPCB.Text = "Use Calculated Power"
        Me.NFUCPCB.UseVisualStyleBackColor = True
        '
        'NFPWRNUD
        '
        Me.NFPWRNUD.DecimalPlaces = 3
        Me.NFPWRNUD.Enabled = False
        Me.NFPWRNUD.Location = New System.Drawing.Point(147, 57)
        Me.NFPWRNUD.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.NFPWRNUD.Name = "NFPWRNUD"
        Me.NFPWRNUD.Size = New System.Drawing.Size(120, 20)
        Me.NFPWRNUD.TabIndex = 5
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(18, 59)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(103, 13)
        Me.Label8.TabIndex = 6
        Me.Label8.Text = "Power Level (Watts)"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.GroupBox3.Controls.Add(Me.ZCONumbNUD)
        Me.GroupBox3.Controls.Add(Me.ZCOInitNUD)
        Me.GroupBox3.Controls.Add(Me.ZCOIncrNUD)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.YCONumbNUD)
        Me.GroupBox3.Controls.Add(Me.YCOInitNUD)
        Me.GroupBox3.Controls.Add(Me.YCOIncrNUD)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.Label12)
        Me.GroupBox3.Controls.Add(Me.Label13)
        Me.GroupBox3.Controls.Add(Me.XCONumbNUD)
        Me.GroupBox3.Controls.Add(Me.Label14)
        Me.GroupBox3.Controls.Add(Me.XCOInitNUD)
        Me.GroupBox3.Controls.Add(Me.XCOIncrNUD)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 44)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(293, 108)
        Me.GroupBox3.TabIndex = 26
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Co-ordinates (Metres)"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(6, 83)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(17, 13)
        Me.Label11.TabIndex = 26
        Me.Label11.Text = "Z:"
        '
        'ZCONumbNUD
        '
        Me.ZCONumbNUD.Location = New System.Drawing.Point(214, 80)
        Me.ZCONumbNUD.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.ZCONumbNUD.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ZCONumbNUD.Name = "ZCONumbNUD"
        Me.ZCONumbNUD.Size = New System.Drawing.Size(74, 20)
        Me.ZCONumbNUD.TabIndex = 25
        Me.ZCONumbNUD.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'ZCOInitNUD
        '
        Me.ZCOInitNUD.DecimalPlaces = 3
        Me.ZCOInitNUD.Location = New System.Drawing.Point(34, 80)
        Me.ZCOInitNUD.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.ZCOInitNUD.Name = "ZCOInitNUD"
        Me.ZCOInitNUD.Size = New System.Drawing.Size(79, 20)
        Me.ZCOInitNUD.TabIndex = 23
        Me.ZCOInitNUD.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'ZCOIncrNUD
        '
        Me.ZCOIncrNUD.DecimalPlaces = 3
        Me.ZCOIncrNUD.Location = New System.Drawing.Point(119, 80)
        Me.ZCOIncrNUD.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.ZCOIncrNUD.Minimum = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.ZCOIncrNUD.Name = "ZCOIncrNUD"
        Me.ZCOIncrNUD.Size = New System.Drawing.Size(78, 20)
        Me.ZCOIncrNUD.TabIndex = 24
        Me.ZCOIncrNUD.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(6, 60)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(17, 13)
        Me.Label10.TabIndex = 22
        Me.Label10.Text = "Y:"
        '
        'YCONumbNUD
        '
        Me.YCONumbNUD.Location = New System.Drawing.Point(214, 57)
        Me.YCONumbNUD.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.YCONumbNUD.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.YCONumbNUD.Name = "YCONumbNUD"
        Me.YCONumbNUD.Size = New System.Drawing.Size(74, 20)
        Me.YCONumbNUD.TabIndex = 21
        Me.YCONumbNUD.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'YCOInitNUD
        '
        Me.YCOInitNUD.DecimalPlaces = 3
        Me.YCOInitNUD.Location = New System.Drawing.Point(34, 57)
        Me.YCOInitNUD.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.YCOInitNUD.Name = "YCOInitNUD"
        Me.YCOInitNUD.Size = New System.Drawing.Size(79, 20)
        Me.YCOInitNUD.TabIndex = 19
        Me.YCOInitNUD.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'YCOIncrNUD
        '
        Me.YCOIncrNUD.DecimalPlaces = 3
        Me.YCOIncrNUD.Location = New System.Drawing.Point(119, 57)
        Me.YCOIncrNUD.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.YCOIncrNUD.Minimum = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.YCOIncrNUD.Name = "YCOIncrNUD"
        Me.YCOIncrNUD.Size = New System.Drawing.Size(78, 20)
        Me.YCOIncrNUD.TabIndex = 20
        Me.YCOIncrNUD.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 38)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(17, 13)
        Me.Label9.TabIndex = 18
        Me.Label9.Text = "X:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(37, 16)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(31, 13)
        Me.Label12.TabIndex = 9
        Me.Label12.Text = "Initial"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(116, 16)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(54, 13)
        Me.Label13.TabIndex = 10
        Me.Label13.Text = "Increment"
        '
        'XCONumbNUD
        '
        Me.XCONumbNUD.Location = New System.Drawing.Point(214, 35)
        Me.XCONumbNUD.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.XCONumbNUD.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.XCONumbNUD.Name = "XCONumbNUD"
        Me.XCONumbNUD.Size = New System.Drawing.Size(74, 20)
        Me.XCONumbNUD.TabIndex = 17
        Me.XCONumbNUD.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(211, 16)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(44, 13)
        Me.Label14.TabIndex = 11
        Me.Label14.Text = "Number"
        '
        'XCOInitNUD
        '
        Me.XCOInitNUD.DecimalPlaces = 3
        Me.XCOInitNUD.Location = New System.Drawing.Point(34, 35)
        Me.XCOInitNUD.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.XCOInitNUD.Name = "XCOInitNUD"
        Me.XCOInitNUD.Size = New System.Drawing.Size(79, 20)
        Me.XCOInitNUD.TabIndex = 13
        Me.XCOInitNUD.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'XCOIncrNUD
        '
        Me.XCOIncrNUD.DecimalPlaces = 3
        Me.XCOIncrNUD.Location = New System.Drawing.Point(119, 35)
        Me.XCOIncrNUD.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.XCOIncrNUD.Minimum = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.XCOIncrNUD.Name = "XCOIncrNUD"
        Me.XCOIncrNUD.Size = New System.Drawing.Size(78, 20)
        Me.XCOIncrNUD.TabIndex = 15
        Me.XCOIncrNUD.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.EFieldRB)
        Me.GroupBox4.Controls.Add(Me.MFieldRB)
        Me.GroupBox4.Location = New System.Drawing.Point(12, 6)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(293, 34)
        Me.GroupBox4.TabIndex = 25
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Field"
        '
        'EFieldRB
        '
        Me.EFieldRB.AutoSize = True
        Me.EFieldRB.Checked = True
        Me.EFieldRB.Location = New System.Drawing.Point(50, 11)
        Me.EFieldRB.Name = "EFieldRB"
        Me.EFieldRB.Size = New System.Drawing.Size(76, 17)
        Me.EFieldRB.TabIndex = 2
        Me.EFieldRB.TabStop = True
        Me.EFieldRB.Text = "Electric (E)"
        Me.EFieldRB.UseVisualStyleBackColor = True
        '
        'MFieldRB
        '
        Me.MFieldRB.AutoSize = True
        Me.MFieldRB.Location = New System.Drawing.Point(127, 11)
        Me.MFieldRB.Name = "MFieldRB"
        Me.MFieldRB.Size = New System.Drawing.Size(87, 17)
        Me.MFieldRB.TabIndex = 3
        Me.MFieldRB.Text = "Magnetic (M)"
        Me.MFieldRB.UseVisualStyleBackColor = True
        '
        'MNrunFM
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(701, 594)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.ConsoleTB)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(717, 633)
        Me.Name = "MNrunFM"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "MINI-NUMERICAL ELECTROMAGNETICS CODE - MiniNEC (3) "
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.VPMGB.ResumeLayout(False)
        Me.VPMGB.PerformLayout()
        CType(Me.FFPWRNUD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FFRadDNUD, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DBIGB.ResumeLayout(False)
        Me.DBIGB.PerformLayout()
        CType(Me.AANumNUD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ZANumNUD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AAIncNUD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ZAInitNUD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ZAIncNUD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AAInitNUD, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.NFPWRNUD, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.ZCONumbNUD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ZCOInitNUD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ZCOIncrNUD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.YCONumbNUD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.YCOInitNUD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.YCOIncrNUD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.XCONumbNUD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.XCOInitNUD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.XCOIncrNUD, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents ConsoleTB As System.Windows.Forms.TextBox
    Friend WithEvents BrowseB As System.Windows.Forms.Button
    Friend WithEvents FileTB As System.Windows.Forms.TextBox
    Friend WithEvents OutputCB As System.Windows.Forms.CheckBox
    Friend WithEvents CalcB As System.Windows.Forms.Button
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents CBrowseB As System.Windows.Forms.Button
    Friend WithEvents CFileTB As System.Windows.Forms.TextBox
    Friend WithEvents COutputCB As System.Windows.Forms.CheckBox
    Friend WithEvents NFCalcB As System.Windows.Forms.Button
    Friend WithEvents FFCalcB As System.Windows.Forms.Button
    Friend WithEvents BeginB As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents FFRadDNUD As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents FFPWRNUD As System.Windows.Forms.NumericUpDown
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents DBIRB As System.Windows.Forms.RadioButton
    Friend WithEvents VPMRB As System.Windows.Forms.RadioButton
    Friend WithEvents VPMGB As System.Windows.Forms.GroupBox
    Friend WithEvents DBIGB As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents AANumNUD As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ZANumNUD As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents AAIncNUD As System.Windows.Forms.NumericUpDown
    Friend WithEvents ZAInitNUD As System.Windows.Forms.NumericUpDown
    Friend WithEvents ZAIncNUD As System.Windows.Forms.NumericUpDown
    Friend WithEvents AAInitNUD As System.Windows.Forms.NumericUpDown
    Friend WithEvents FFBrowseB As System.Windows.Forms.Button
    Friend WithEvents FFFileTB As System.Windows.Forms.TextBox
    Friend WithEvents FFFileCB As System.Windows.Forms.CheckBox
    Friend WithEvents FFUCPCB As System.Windows.Forms.CheckBox
    Friend WithEvents NFBrowseB As System.Windows.Forms.Button
    Friend WithEvents NFFileTB As System.Windows.Forms.TextBox
    Friend WithEvents NFFileCB As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents NFUCPCB As System.Windows.Forms.CheckBox
    Friend WithEvents NFPWRNUD As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents XCONumbNUD As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents XCOInitNUD As System.Windows.Forms.NumericUpDown
    Friend WithEvents XCOIncrNUD As System.Windows.Forms.NumericUpDown
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents EFieldRB As System.Windows.Forms.RadioButton
    Friend WithEvents MFieldRB As System.Windows.Forms.RadioButton
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents ZCONumbNUD As System.Windows.Forms.NumericUpDown
    Friend WithEvents ZCOInitNUD As System.Windows.Forms.NumericUpDown
    Friend WithEvents ZCOIncrNUD As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents YCONumbNUD As System.Windows.Forms.NumericUpDown
    Friend WithEvents YCOInitNUD As System.Windows.Forms.NumericUpDown
    Friend WithEvents YCOIncrNUD As System.Windows.Forms.NumericUpDown
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents PatViewB As System.Windows.Forms.Button
End Class
