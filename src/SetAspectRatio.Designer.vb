<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SetAspectRatio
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
        Me.lblExplanation = New System.Windows.Forms.Label()
        Me.tbHorizontal = New System.Windows.Forms.TrackBar()
        Me.tbVertical = New System.Windows.Forms.TrackBar()
        Me.msExit = New System.Windows.Forms.MenuStrip()
        Me.miExit = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.tbHorizontal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbVertical, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.msExit.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblExplanation
        '
        Me.lblExplanation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblExplanation.AutoSize = True
        Me.lblExplanation.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExplanation.Location = New System.Drawing.Point(196, 38)
        Me.lblExplanation.Name = "lblExplanation"
        Me.lblExplanation.Size = New System.Drawing.Size(331, 20)
        Me.lblExplanation.TabIndex = 0
        Me.lblExplanation.Text = "Adjust the sliders until the image looks square"
        Me.lblExplanation.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'tbHorizontal
        '
        Me.tbHorizontal.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbHorizontal.Location = New System.Drawing.Point(125, 393)
        Me.tbHorizontal.Maximum = 500
        Me.tbHorizontal.Minimum = 50
        Me.tbHorizontal.Name = "tbHorizontal"
        Me.tbHorizontal.Size = New System.Drawing.Size(450, 45)
        Me.tbHorizontal.TabIndex = 1
        Me.tbHorizontal.TickFrequency = 10
        Me.tbHorizontal.Value = 200
        '
        'tbVertical
        '
        Me.tbVertical.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbVertical.Location = New System.Drawing.Point(595, 125)
        Me.tbVertical.Maximum = 300
        Me.tbVertical.Minimum = 50
        Me.tbVertical.Name = "tbVertical"
        Me.tbVertical.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.tbVertical.Size = New System.Drawing.Size(45, 250)
        Me.tbVertical.TabIndex = 2
        Me.tbVertical.TickFrequency = 10
        Me.tbVertical.Value = 240
        '
        'msExit
        '
        Me.msExit.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miExit})
        Me.msExit.Location = New System.Drawing.Point(0, 0)
        Me.msExit.Name = "msExit"
        Me.msExit.Size = New System.Drawing.Size(686, 24)
        Me.msExit.TabIndex = 4
        Me.msExit.Text = "MenuStrip1"
        '
        'miExit
        '
        Me.miExit.Name = "miExit"
        Me.miExit.Size = New System.Drawing.Size(37, 20)
        Me.miExit.Text = "Exit"
        '
        'SetAspectRatio
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(686, 437)
        Me.Controls.Add(Me.tbVertical)
        Me.Controls.Add(Me.tbHorizontal)
        Me.Controls.Add(Me.lblExplanation)
        Me.Controls.Add(Me.msExit)
        Me.MainMenuStrip = Me.msExit
        Me.Name = "SetAspectRatio"
        Me.Text = "Setting Aspect Ratio"
        CType(Me.tbHorizontal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbVertical, System.ComponentModel.ISupportInitialize).EndInit()
        Me.msExit.ResumeLayout(False)
        Me.msExit.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblExplanation As System.Windows.Forms.Label
    Friend WithEvents tbHorizontal As System.Windows.Forms.TrackBar
    Friend WithEvents tbVertical As System.Windows.Forms.TrackBar
    Friend WithEvents msExit As System.Windows.Forms.MenuStrip
    Friend WithEvents miExit As System.Windows.Forms.ToolStripMenuItem
End Class
