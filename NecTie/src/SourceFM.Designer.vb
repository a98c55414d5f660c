<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SourceFM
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
        Me.SourceLB = New System.Windows.Forms.ListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Lab3 = New System.Windows.Forms.Label()
        Me.Lab4 = New System.Windows.Forms.Label()
        Me.lab5 = New System.Windows.Forms.Label()
        Me.SNoNUD = New System.Windows.Forms.NumericUpDown()
        Me.WireNoNUD = New System.Windows.Forms.NumericUpDown()
        Me.PPosNUD = New System.Windows.Forms.NumericUpDown()
        Me.MagNUD = New System.Windows.Forms.NumericUpDown()
        Me.PhaseNUD = New System.Windows.Forms.NumericUpDown()
        Me.InsB = New System.Windows.Forms.Button()
        Me.DelB = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.SNoNUD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WireNoNUD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PPosNUD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MagNUD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PhaseNUD, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(204, 199)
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
        'SourceLB
        '
        Me.SourceLB.FormattingEnabled = True
        Me.SourceLB.Location = New System.Drawing.Point(12, 53)
        Me.SourceLB.Name = "SourceLB"
        Me.SourceLB.Size = New System.Drawing.Size(335, 134)
        Me.SourceLB.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(34, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "S No."
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(60, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(29, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Wire"
        '
        'Lab3
        '
        Me.Lab3.AutoSize = True
        Me.Lab3.Location = New System.Drawing.Point(121, 9)
        Me.Lab3.Name = "Lab3"
        Me.Lab3.Size = New System.Drawing.Size(55, 13)
        Me.Lab3.TabIndex = 4
        Me.Lab3.Text = "Position %"
        '
        'Lab4
        '
        Me.Lab4.AutoSize = True
        Me.Lab4.Location = New System.Drawing.Point(190, 11)
        Me.Lab4.Name = "Lab4"
        Me.Lab4.Size = New System.Drawing.Size(53, 13)
        Me.Lab4.TabIndex = 5
        Me.Lab4.Text = "Magnitide"
        '
        'lab5
        '
        Me.lab5.AutoSize = True
        Me.lab5.Location = New System.Drawing.Point(277, 9)
        Me.lab5.Name = "lab5"
        Me.lab5.Size = New System.Drawing.Size(66, 13)
        Me.lab5.TabIndex = 6
        Me.lab5.Text = "Phase(Deg.)"
        '
        'SNoNUD
        '
        Me.SNoNUD.Location = New System.Drawing.Point(12, 27)
        Me.SNoNUD.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.SNoNUD.Name = "SNoNUD"
        Me.SNoNUD.Size = New System.Drawing.Size(42, 20)
        Me.SNoNUD.TabIndex = 7
        Me.SNoNUD.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'WireNoNUD
        '
        Me.WireNoNUD.Location = New System.Drawing.Point(63, 27)
        Me.WireNoNUD.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.WireNoNUD.Name = "WireNoNUD"
        Me.WireNoNUD.Size = New System.Drawing.Size(46, 20)
        Me.WireNoNUD.TabIndex = 8
        Me.WireNoNUD.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'PPosNUD
        '
        Me.PPosNUD.Location = New System.Drawing.Point(124, 27)
        Me.PPosNUD.Name = "PPosNUD"
        Me.PPosNUD.Size = New System.Drawing.Size(50, 20)
        Me.PPosNUD.TabIndex = 9
        Me.PPosNUD.Value = New Decimal(New Integer() {50, 0, 0, 0})
        '
        'MagNUD
        '
        Me.MagNUD.DecimalPlaces = 2
        Me.MagNUD.Location = New System.Drawing.Point(193, 27)
        Me.MagNUD.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.MagNUD.Minimum = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.MagNUD.Name = "MagNUD"
        Me.MagNUD.Size = New System.Drawing.Size(70, 20)
        Me.MagNUD.TabIndex = 10
        Me.MagNUD.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'PhaseNUD
        '
        Me.PhaseNUD.DecimalPlaces = 2
        Me.PhaseNUD.Location = New System.Drawing.Point(277, 27)
        Me.PhaseNUD.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.PhaseNUD.Minimum = New Decimal(New Integer() {1000, 0, 0, -2147483648})
        Me.PhaseNUD.Name = "PhaseNUD"
        Me.PhaseNUD.Size = New System.Drawing.Size(70, 20)
        Me.PhaseNUD.TabIndex = 11
        '
        'InsB
        '
        Me.InsB.Location = New System.Drawing.Point(12, 204)
        Me.InsB.Name = "InsB"
        Me.InsB.Size = New System.Drawing.Size(75, 23)
        Me.InsB.TabIndex = 12
        Me.InsB.Text = "Add"
        Me.InsB.UseVisualStyleBackColor = True
        '
        'DelB
        '
        Me.DelB.Location = New System.Drawing.Point(101, 204)
        Me.DelB.Name = "DelB"
        Me.DelB.Size = New System.Drawing.Size(75, 23)
        Me.DelB.TabIndex = 13
        Me.DelB.Text = "Delete"
        Me.DelB.UseVisualStyleBackColor = True
        '
        'SourceFM
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(362, 240)
        Me.Controls.Add(Me.DelB)
        Me.Controls.Add(Me.InsB)
        Me.Controls.Add(Me.PhaseNUD)
        Me.Controls.Add(Me.MagNUD)
        Me.Controls.Add(Me.PPosNUD)
        Me.Controls.Add(Me.WireNoNUD)
        Me.Controls.Add(Me.SNoNUD)
        Me.Controls.Add(Me.lab5)
        Me.Controls.Add(Me.Lab4)
        Me.Controls.Add(Me.Lab3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.SourceLB)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SourceFM"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Source Details"
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.SNoNUD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WireNoNUD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PPosNUD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MagNUD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PhaseNUD, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents SourceLB As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Lab3 As System.Windows.Forms.Label
    Friend WithEvents Lab4 As System.Windows.Forms.Label
    Friend WithEvents lab5 As System.Windows.Forms.Label
    Friend WithEvents SNoNUD As System.Windows.Forms.NumericUpDown
    Friend WithEvents WireNoNUD As System.Windows.Forms.NumericUpDown
    Friend WithEvents PPosNUD As System.Windows.Forms.NumericUpDown
    Friend WithEvents MagNUD As System.Windows.Forms.NumericUpDown
    Friend WithEvents PhaseNUD As System.Windows.Forms.NumericUpDown
    Friend WithEvents InsB As System.Windows.Forms.Button
    Friend WithEvents DelB As System.Windows.Forms.Button
End Class
