<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MNForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MNForm))
        Me.NecInB = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ViewB = New System.Windows.Forms.Button()
        Me.GeomB = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.DGMRB = New System.Windows.Forms.RadioButton()
        Me.PCGRB = New System.Windows.Forms.RadioButton()
        Me.FSRB = New System.Windows.Forms.RadioButton()
        Me.MediaB = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.LoadsCB = New System.Windows.Forms.CheckBox()
        Me.LoadsB = New System.Windows.Forms.Button()
        Me.RMNB = New System.Windows.Forms.Button()
        Me.FreqGB = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.FreqNUD = New System.Windows.Forms.NumericUpDown()
        Me.CommentsGB = New System.Windows.Forms.GroupBox()
        Me.CommentsTB = New System.Windows.Forms.TextBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.SourceB = New System.Windows.Forms.Button()
        Me.MonoTapB = New System.Windows.Forms.Button()
        Me.ExpNECB = New System.Windows.Forms.Button()
        Me.ExYC6B = New System.Windows.Forms.Button()
        Me.YWinB = New System.Windows.Forms.Button()
        Me.AntB = New System.Windows.Forms.Button()
        Me.LastFileL = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.ezinBut = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout
        Me.GroupBox2.SuspendLayout
        Me.GroupBox3.SuspendLayout
        Me.FreqGB.SuspendLayout
        CType(Me.FreqNUD,System.ComponentModel.ISupportInitialize).BeginInit
        Me.CommentsGB.SuspendLayout
        Me.GroupBox4.SuspendLayout
        Me.SuspendLayout
        '
        'NecInB
        '
        Me.NecInB.Location = New System.Drawing.Point(18, 316)
        Me.NecInB.Name = "NecInB"
        Me.NecInB.Size = New System.Drawing.Size(125, 28)
        Me.NecInB.TabIndex = 6
        Me.NecInB.Text = "Import Nec/4Nec2 File"
        Me.NecInB.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.NecInB.UseVisualStyleBackColor = true
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ViewB)
        Me.GroupBox1.Controls.Add(Me.GeomB)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.GroupBox1.Location = New System.Drawing.Point(12, 133)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(234, 81)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = false
        Me.GroupBox1.Text = "Geometry"
        '
        'ViewB
        '
        Me.ViewB.Location = New System.Drawing.Point(146, 20)
        Me.ViewB.Name = "ViewB"
        Me.ViewB.Size = New System.Drawing.Size(75, 41)
        Me.ViewB.TabIndex = 8
        Me.ViewB.Text = "View Geometry"
        Me.ViewB.UseVisualStyleBackColor = true
        '
        'GeomB
        '
        Me.GeomB.Location = New System.Drawing.Point(6, 19)
        Me.GeomB.Name = "GeomB"
        Me.GeomB.Size = New System.Drawing.Size(75, 41)
        Me.GeomB.TabIndex = 7
        Me.GeomB.Text = "Edit Geometry"
        Me.GeomB.UseVisualStyleBackColor = true
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.DGMRB)
        Me.GroupBox2.Controls.Add(Me.PCGRB)
        Me.GroupBox2.Controls.Add(Me.FSRB)
        Me.GroupBox2.Controls.Add(Me.MediaB)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 220)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(234, 90)
        Me.GroupBox2.TabIndex = 9
        Me.GroupBox2.TabStop = false
        Me.GroupBox2.Text = "Environment/Ground"
        '
        'DGMRB
        '
        Me.DGMRB.AutoSize = true
        Me.DGMRB.Location = New System.Drawing.Point(6, 66)
        Me.DGMRB.Name = "DGMRB"
        Me.DGMRB.Size = New System.Drawing.Size(134, 17)
        Me.DGMRB.TabIndex = 12
        Me.DGMRB.Text = "Defined Ground/Media"
        Me.DGMRB.UseVisualStyleBackColor = true
        '
        'PCGRB
        '
        Me.PCGRB.AutoSize = true
        Me.PCGRB.Location = New System.Drawing.Point(6, 42)
        Me.PCGRB.Name = "PCGRB"
        Me.PCGRB.Size = New System.Drawing.Size(161, 17)
        Me.PCGRB.TabIndex = 11
        Me.PCGRB.Text = "Perfectly Conducting Ground"
        Me.PCGRB.UseVisualStyleBackColor = true
        '
        'FSRB
        '
        Me.FSRB.AutoSize = true
        Me.FSRB.Checked = true
        Me.FSRB.Location = New System.Drawing.Point(6, 19)
        Me.FSRB.Name = "FSRB"
        Me.FSRB.Size = New System.Drawing.Size(80, 17)
        Me.FSRB.TabIndex = 10
        Me.FSRB.TabStop = true
        Me.FSRB.Text = "Free Space"
        Me.FSRB.UseVisualStyleBackColor = true
        '
        'MediaB
        '
        Me.MediaB.Enabled = false
        Me.MediaB.Location = New System.Drawing.Point(146, 61)
        Me.MediaB.Name = "MediaB"
        Me.MediaB.Size = New System.Drawing.Size(85, 27)
        Me.MediaB.TabIndex = 8
        Me.MediaB.Text = "Define Ground "
        Me.MediaB.UseVisualStyleBackColor = true
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.LoadsCB)
        Me.GroupBox3.Controls.Add(Me.LoadsB)
        Me.GroupBox3.Location = New System.Drawing.Point(385, 133)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(151, 81)
        Me.GroupBox3.TabIndex = 12
        Me.GroupBox3.TabStop = false
        Me.GroupBox3.Text = "Loads"
        '
        'LoadsCB
        '
        Me.LoadsCB.AutoSize = true
        Me.LoadsCB.Location = New System.Drawing.Point(6, 14)
        Me.LoadsCB.Name = "LoadsCB"
        Me.LoadsCB.Size = New System.Drawing.Size(94, 17)
        Me.LoadsCB.TabIndex = 1
        Me.LoadsCB.Text = "Loads Present"
        Me.LoadsCB.UseVisualStyleBackColor = true
        '
        'LoadsB
        '
        Me.LoadsB.Enabled = false
        Me.LoadsB.Location = New System.Drawing.Point(76, 37)
        Me.LoadsB.Name = "LoadsB"
        Me.LoadsB.Size = New System.Drawing.Size(75, 23)
        Me.LoadsB.TabIndex = 0
        Me.LoadsB.Text = "Loads"
        Me.LoadsB.UseVisualStyleBackColor = true
        '
        'RMNB
        '
        Me.RMNB.Location = New System.Drawing.Point(461, 235)
        Me.RMNB.Name = "RMNB"
        Me.RMNB.Size = New System.Drawing.Size(75, 63)
        Me.RMNB.TabIndex = 13
        Me.RMNB.Text = "Run Mininec"
        Me.RMNB.UseVisualStyleBackColor = true
        '
        'FreqGB
        '
        Me.FreqGB.Controls.Add(Me.Label1)
        Me.FreqGB.Controls.Add(Me.FreqNUD)
        Me.FreqGB.Location = New System.Drawing.Point(255, 220)
        Me.FreqGB.Name = "FreqGB"
        Me.FreqGB.Size = New System.Drawing.Size(200, 90)
        Me.FreqGB.TabIndex = 14
        Me.FreqGB.TabStop = false
        Me.FreqGB.Text = "Frequency"
        '
        'Label1
        '
        Me.Label1.AutoSize = true
        Me.Label1.Location = New System.Drawing.Point(33, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 13)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Freq(MHz)"
        '
        'FreqNUD
        '
        Me.FreqNUD.DecimalPlaces = 3
        Me.FreqNUD.Location = New System.Drawing.Point(93, 40)
        Me.FreqNUD.Maximum = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.FreqNUD.Minimum = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.FreqNUD.Name = "FreqNUD"
        Me.FreqNUD.Size = New System.Drawing.Size(75, 20)
        Me.FreqNUD.TabIndex = 6
        Me.FreqNUD.Value = New Decimal(New Integer() {2998, 0, 0, 65536})
        '
        'CommentsGB
        '
        Me.CommentsGB.Controls.Add(Me.CommentsTB)
        Me.CommentsGB.Location = New System.Drawing.Point(12, 27)
        Me.CommentsGB.Name = "CommentsGB"
        Me.CommentsGB.Size = New System.Drawing.Size(514, 100)
        Me.CommentsGB.TabIndex = 15
        Me.CommentsGB.TabStop = false
        Me.CommentsGB.Text = "Comments"
        '
        'CommentsTB
        '
        Me.CommentsTB.Location = New System.Drawing.Point(7, 20)
        Me.CommentsTB.Multiline = true
        Me.CommentsTB.Name = "CommentsTB"
        Me.CommentsTB.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.CommentsTB.Size = New System.Drawing.Size(517, 74)
        Me.CommentsTB.TabIndex = 0
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.SourceB)
        Me.GroupBox4.Location = New System.Drawing.Point(255, 133)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(117, 81)
        Me.GroupBox4.TabIndex = 16
        Me.GroupBox4.TabStop = false
        Me.GroupBox4.Text = "Excitations"
        '
        'SourceB
        '
        Me.SourceB.Location = New System.Drawing.Point(14, 37)
        Me.SourceB.Name = "SourceB"
        Me.SourceB.Size = New System.Drawing.Size(75, 23)
        Me.SourceB.TabIndex = 0
        Me.SourceB.Text = "Sources"
        Me.SourceB.UseVisualStyleBackColor = true
        '
        'MonoTapB
        '
        Me.MonoTapB.Location = New System.Drawing.Point(168, 316)
        Me.MonoTapB.Name = "MonoTapB"
        Me.MonoTapB.Size = New System.Drawing.Size(75, 62)
        Me.MonoTapB.TabIndex = 17
        Me.MonoTapB.Text = "Convert Yagi to Monotaper"
        Me.MonoTapB.UseVisualStyleBackColor = true
        '
        'ExpNECB
        '
        Me.ExpNECB.Location = New System.Drawing.Point(269, 316)
        Me.ExpNECB.Name = "ExpNECB"
        Me.ExpNECB.Size = New System.Drawing.Size(136, 28)
        Me.ExpNECB.TabIndex = 18
        Me.ExpNECB.Text = "Export STD Nec2 File"
        Me.ExpNECB.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ExpNECB.UseVisualStyleBackColor = true
        '
        'ExYC6B
        '
        Me.ExYC6B.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ExYC6B.Location = New System.Drawing.Point(269, 350)
        Me.ExYC6B.Name = "ExYC6B"
        Me.ExYC6B.Size = New System.Drawing.Size(136, 28)
        Me.ExYC6B.TabIndex = 19
        Me.ExYC6B.Text = "Export YagiCAD YC6 file"
        Me.ExYC6B.UseVisualStyleBackColor = true
        '
        'YWinB
        '
        Me.YWinB.Location = New System.Drawing.Point(18, 350)
        Me.YWinB.Name = "YWinB"
        Me.YWinB.Size = New System.Drawing.Size(125, 28)
        Me.YWinB.TabIndex = 20
        Me.YWinB.Text = "Import YW/YO File"
        Me.YWinB.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.YWinB.UseVisualStyleBackColor = true
        '
        'AntB
        '
        Me.AntB.Location = New System.Drawing.Point(18, 383)
        Me.AntB.Name = "AntB"
        Me.AntB.Size = New System.Drawing.Size(125, 28)
        Me.AntB.TabIndex = 21
        Me.AntB.Text = "Import MN/AO .ant File"
        Me.AntB.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.AntB.UseVisualStyleBackColor = true
        '
        'LastFileL
        '
        Me.LastFileL.AutoSize = true
        Me.LastFileL.Location = New System.Drawing.Point(9, 9)
        Me.LastFileL.Name = "LastFileL"
        Me.LastFileL.Size = New System.Drawing.Size(139, 13)
        Me.LastFileL.TabIndex = 22
        Me.LastFileL.Text = "Last Imported or Saved File:"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(461, 425)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 23
        Me.Button1.Text = "Exit"
        Me.Button1.UseVisualStyleBackColor = true
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(461, 383)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 24
        Me.Button2.Text = "About..."
        Me.Button2.UseVisualStyleBackColor = true
        '
        'ezinBut
        '
        Me.ezinBut.Location = New System.Drawing.Point(19, 417)
        Me.ezinBut.Name = "ezinBut"
        Me.ezinBut.Size = New System.Drawing.Size(125, 28)
        Me.ezinBut.TabIndex = 25
        Me.ezinBut.Text = "Import ezNEC .EZ File"
        Me.ezinBut.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ezinBut.UseVisualStyleBackColor = true
        '
        'MNForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(548, 457)
        Me.Controls.Add(Me.ezinBut)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.LastFileL)
        Me.Controls.Add(Me.AntB)
        Me.Controls.Add(Me.YWinB)
        Me.Controls.Add(Me.ExYC6B)
        Me.Controls.Add(Me.ExpNECB)
        Me.Controls.Add(Me.MonoTapB)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.CommentsGB)
        Me.Controls.Add(Me.FreqGB)
        Me.Controls.Add(Me.RMNB)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.NecInB)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.Name = "MNForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MELRATRA - NEC Tools , Import, Export V0.01"
        Me.GroupBox1.ResumeLayout(false)
        Me.GroupBox2.ResumeLayout(false)
        Me.GroupBox2.PerformLayout
        Me.GroupBox3.ResumeLayout(false)
        Me.GroupBox3.PerformLayout
        Me.FreqGB.ResumeLayout(false)
        Me.FreqGB.PerformLayout
        CType(Me.FreqNUD,System.ComponentModel.ISupportInitialize).EndInit
        Me.CommentsGB.ResumeLayout(false)
        Me.CommentsGB.PerformLayout
        Me.GroupBox4.ResumeLayout(false)
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Friend WithEvents NecInB As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GeomB As System.Windows.Forms.Button
    Friend WithEvents MediaB As System.Windows.Forms.Button
    Friend WithEvents ViewB As System.Windows.Forms.Button
    Friend WithEvents DGMRB As System.Windows.Forms.RadioButton
    Friend WithEvents PCGRB As System.Windows.Forms.RadioButton
    Friend WithEvents FSRB As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents LoadsCB As System.Windows.Forms.CheckBox
    Friend WithEvents LoadsB As System.Windows.Forms.Button
    Friend WithEvents RMNB As System.Windows.Forms.Button
    Friend WithEvents FreqGB As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents FreqNUD As System.Windows.Forms.NumericUpDown
    Friend WithEvents CommentsGB As System.Windows.Forms.GroupBox
    Friend WithEvents CommentsTB As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents SourceB As System.Windows.Forms.Button
    Friend WithEvents MonoTapB As System.Windows.Forms.Button
    Friend WithEvents ExpNECB As System.Windows.Forms.Button
    Friend WithEvents ExYC6B As System.Windows.Forms.Button
    Friend WithEvents YWinB As System.Windows.Forms.Button
    Friend WithEvents AntB As System.Windows.Forms.Button
    Friend WithEvents LastFileL As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents ezinBut As System.Windows.Forms.Button
End Class
