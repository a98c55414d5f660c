<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NECViewer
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
        Me.PlotArea = New System.Windows.Forms.Panel()
        Me.CloseB = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'PlotArea
        '
        Me.PlotArea.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PlotArea.BackColor = System.Drawing.Color.White
        Me.PlotArea.Location = New System.Drawing.Point(0, 0)
        Me.PlotArea.Name = "PlotArea"
        Me.PlotArea.Size = New System.Drawing.Size(484, 420)
        Me.PlotArea.TabIndex = 1
        '
        'CloseB
        '
        Me.CloseB.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseB.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.CloseB.Location = New System.Drawing.Point(397, 426)
        Me.CloseB.Name = "CloseB"
        Me.CloseB.Size = New System.Drawing.Size(75, 23)
        Me.CloseB.TabIndex = 0
        Me.CloseB.Text = "Close"
        Me.CloseB.UseVisualStyleBackColor = True
        '
        'NECViewer
        '
        Me.AcceptButton = Me.CloseB
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CloseB
        Me.ClientSize = New System.Drawing.Size(484, 461)
        Me.Controls.Add(Me.CloseB)
        Me.Controls.Add(Me.PlotArea)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "NECViewer"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Antenna View"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PlotArea As System.Windows.Forms.Panel
    Friend WithEvents CloseB As System.Windows.Forms.Button
End Class
