<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class gtmRemoveSimilar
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
        Me.tbSetTolerance = New System.Windows.Forms.TrackBar()
        Me.lblVerySimilar = New System.Windows.Forms.Label()
        Me.lblNotSimilar = New System.Windows.Forms.Label()
        Me.btnExamples = New System.Windows.Forms.Button()
        Me.btnRemoveSimilar = New System.Windows.Forms.Button()
        CType(Me.tbSetTolerance, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tbSetTolerance
        '
        Me.tbSetTolerance.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbSetTolerance.Location = New System.Drawing.Point(0, 44)
        Me.tbSetTolerance.Maximum = 100
        Me.tbSetTolerance.Minimum = 10
        Me.tbSetTolerance.Name = "tbSetTolerance"
        Me.tbSetTolerance.Size = New System.Drawing.Size(348, 45)
        Me.tbSetTolerance.TabIndex = 0
        Me.tbSetTolerance.TickFrequency = 10
        Me.tbSetTolerance.Value = 10
        '
        'lblVerySimilar
        '
        Me.lblVerySimilar.AutoSize = True
        Me.lblVerySimilar.Location = New System.Drawing.Point(0, 16)
        Me.lblVerySimilar.Name = "lblVerySimilar"
        Me.lblVerySimilar.Size = New System.Drawing.Size(61, 13)
        Me.lblVerySimilar.TabIndex = 1
        Me.lblVerySimilar.Text = "Very Similar"
        '
        'lblNotSimilar
        '
        Me.lblNotSimilar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblNotSimilar.AutoSize = True
        Me.lblNotSimilar.Location = New System.Drawing.Point(279, 16)
        Me.lblNotSimilar.Name = "lblNotSimilar"
        Me.lblNotSimilar.Size = New System.Drawing.Size(69, 13)
        Me.lblNotSimilar.TabIndex = 2
        Me.lblNotSimilar.Text = "Barely Similar"
        '
        'btnExamples
        '
        Me.btnExamples.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnExamples.Location = New System.Drawing.Point(3, 96)
        Me.btnExamples.Name = "btnExamples"
        Me.btnExamples.Size = New System.Drawing.Size(100, 23)
        Me.btnExamples.TabIndex = 3
        Me.btnExamples.Text = "Show Examples"
        Me.btnExamples.UseVisualStyleBackColor = True
        '
        'btnRemoveSimilar
        '
        Me.btnRemoveSimilar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRemoveSimilar.Location = New System.Drawing.Point(297, 96)
        Me.btnRemoveSimilar.Name = "btnRemoveSimilar"
        Me.btnRemoveSimilar.Size = New System.Drawing.Size(51, 23)
        Me.btnRemoveSimilar.TabIndex = 4
        Me.btnRemoveSimilar.Text = "Do it"
        Me.btnRemoveSimilar.UseVisualStyleBackColor = True
        '
        'gtmRemoveSimilar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(349, 131)
        Me.Controls.Add(Me.btnRemoveSimilar)
        Me.Controls.Add(Me.btnExamples)
        Me.Controls.Add(Me.lblNotSimilar)
        Me.Controls.Add(Me.lblVerySimilar)
        Me.Controls.Add(Me.tbSetTolerance)
        Me.Name = "gtmRemoveSimilar"
        Me.Text = "Removing Somewhat Similar Tracks"
        CType(Me.tbSetTolerance, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tbSetTolerance As System.Windows.Forms.TrackBar
    Friend WithEvents lblVerySimilar As System.Windows.Forms.Label
    Friend WithEvents lblNotSimilar As System.Windows.Forms.Label
    Friend WithEvents btnExamples As System.Windows.Forms.Button
    Friend WithEvents btnRemoveSimilar As System.Windows.Forms.Button
End Class
