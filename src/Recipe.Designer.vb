<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Recipe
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
        Me.txtRecipe = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'txtRecipe
        '
        Me.txtRecipe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtRecipe.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRecipe.Location = New System.Drawing.Point(0, 0)
        Me.txtRecipe.Multiline = True
        Me.txtRecipe.Name = "txtRecipe"
        Me.txtRecipe.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtRecipe.Size = New System.Drawing.Size(284, 264)
        Me.txtRecipe.TabIndex = 0
        '
        'Recipe
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(284, 264)
        Me.Controls.Add(Me.txtRecipe)
        Me.Name = "Recipe"
        Me.Text = "Recipe"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtRecipe As System.Windows.Forms.TextBox
End Class
