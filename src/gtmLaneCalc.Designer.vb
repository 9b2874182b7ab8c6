<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class gtmLaneCalc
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
        Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle27 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle28 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle29 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle30 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.dgvLaneCalc = New System.Windows.Forms.DataGridView()
        Me.msCalcMenu = New System.Windows.Forms.MenuStrip()
        Me.msLanePosition = New System.Windows.Forms.ToolStripMenuItem()
        Me.msAutoCalc = New System.Windows.Forms.ToolStripMenuItem()
        Me.Lane = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Position = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LaneLength = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BeginingPosition = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgvLaneCalc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.msCalcMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgvLaneCalc
        '
        Me.dgvLaneCalc.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvLaneCalc.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        DataGridViewCellStyle26.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle26.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle26.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle26.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle26.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle26.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvLaneCalc.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle26
        Me.dgvLaneCalc.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvLaneCalc.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Lane, Me.Position, Me.LaneLength, Me.BeginingPosition})
        Me.dgvLaneCalc.Location = New System.Drawing.Point(0, 24)
        Me.dgvLaneCalc.Name = "dgvLaneCalc"
        Me.dgvLaneCalc.Size = New System.Drawing.Size(721, 349)
        Me.dgvLaneCalc.TabIndex = 0
        '
        'msCalcMenu
        '
        Me.msCalcMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.msLanePosition})
        Me.msCalcMenu.Location = New System.Drawing.Point(0, 0)
        Me.msCalcMenu.Name = "msCalcMenu"
        Me.msCalcMenu.Size = New System.Drawing.Size(721, 24)
        Me.msCalcMenu.TabIndex = 1
        Me.msCalcMenu.Text = "MenuStrip1"
        '
        'msLanePosition
        '
        Me.msLanePosition.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.msAutoCalc})
        Me.msLanePosition.Name = "msLanePosition"
        Me.msLanePosition.Size = New System.Drawing.Size(90, 20)
        Me.msLanePosition.Text = "Lane Position"
        '
        'msAutoCalc
        '
        Me.msAutoCalc.Checked = True
        Me.msAutoCalc.CheckOnClick = True
        Me.msAutoCalc.CheckState = System.Windows.Forms.CheckState.Checked
        Me.msAutoCalc.Name = "msAutoCalc"
        Me.msAutoCalc.Size = New System.Drawing.Size(152, 22)
        Me.msAutoCalc.Text = "Auto Calculate"
        '
        'Lane
        '
        Me.Lane.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle27.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle27.Format = "N0"
        DataGridViewCellStyle27.NullValue = Nothing
        Me.Lane.DefaultCellStyle = DataGridViewCellStyle27
        Me.Lane.HeaderText = "Lane"
        Me.Lane.Name = "Lane"
        '
        'Position
        '
        Me.Position.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle28.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle28.Format = "N3"
        DataGridViewCellStyle28.NullValue = Nothing
        Me.Position.DefaultCellStyle = DataGridViewCellStyle28
        Me.Position.HeaderText = "Distance From Left Edge"
        Me.Position.Name = "Position"
        '
        'LaneLength
        '
        Me.LaneLength.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle29.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle29.Format = "N3"
        DataGridViewCellStyle29.NullValue = Nothing
        Me.LaneLength.DefaultCellStyle = DataGridViewCellStyle29
        Me.LaneLength.HeaderText = "Total Distance per Lap"
        Me.LaneLength.Name = "LaneLength"
        Me.LaneLength.ReadOnly = True
        '
        'BeginingPosition
        '
        Me.BeginingPosition.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle30.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle30.Format = "N3"
        DataGridViewCellStyle30.NullValue = Nothing
        Me.BeginingPosition.DefaultCellStyle = DataGridViewCellStyle30
        Me.BeginingPosition.HeaderText = "Start Position"
        Me.BeginingPosition.Name = "BeginingPosition"
        Me.BeginingPosition.ReadOnly = True
        '
        'gtmLaneCalc
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(721, 373)
        Me.Controls.Add(Me.dgvLaneCalc)
        Me.Controls.Add(Me.msCalcMenu)
        Me.Name = "gtmLaneCalc"
        Me.Text = "Lane Calculator"
        CType(Me.dgvLaneCalc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.msCalcMenu.ResumeLayout(False)
        Me.msCalcMenu.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgvLaneCalc As System.Windows.Forms.DataGridView
    Friend WithEvents msCalcMenu As System.Windows.Forms.MenuStrip
    Friend WithEvents msLanePosition As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msAutoCalc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Lane As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Position As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LaneLength As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BeginingPosition As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
