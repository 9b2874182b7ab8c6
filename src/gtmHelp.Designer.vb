<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class gtmHelp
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
        Dim IntroductionNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Introduction")
        Dim GridViewNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Grid View")
        Dim FileNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("File")
        Dim RemoveDuplicatesNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Remove Duplicates")
        Dim RemoveCWDuplicatesNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Remove Clockwise Duplicates")
        Dim RemoveEquivalentTracksNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Remove Equivalent Tracks")
        Dim RemoveUnfairTracksNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Remove Unfair Tracks")
        Dim EditNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Edit", New System.Windows.Forms.TreeNode() {RemoveDuplicatesNode1, RemoveCWDuplicatesNode1, RemoveEquivalentTracksNode1, RemoveUnfairTracksNode1})
        Dim RandomNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Random Search")
        Dim SequentialNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Sequential Search")
        Dim AlwaysRemoveNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Always Remove Duplicates")
        Dim TrackWidthNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Change Track Width")
        Dim ToleranceNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Change Tolerance")
        Dim OptionsNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Options", New System.Windows.Forms.TreeNode() {AlwaysRemoveNode1, TrackWidthNode1, ToleranceNode1})
        Dim ToolsNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Tools", New System.Windows.Forms.TreeNode() {RandomNode1, SequentialNode1, OptionsNode1})
        Dim LaneCalcNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Lane Calculator")
        Dim MenusNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Menus", New System.Windows.Forms.TreeNode() {FileNode1, EditNode1, ToolsNode1, LaneCalcNode1})
        Dim NotesNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Notes")
        Me.tvHelp = New System.Windows.Forms.TreeView
        Me.SuspendLayout()
        '
        'tvHelp
        '
        Me.tvHelp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvHelp.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tvHelp.Location = New System.Drawing.Point(0, 0)
        Me.tvHelp.Margin = New System.Windows.Forms.Padding(6)
        Me.tvHelp.Name = "tvHelp"
        IntroductionNode1.Name = "IntroductionNode"
        IntroductionNode1.Text = "Introduction"
        GridViewNode1.Name = "GridViewNode"
        GridViewNode1.Text = "Grid View"
        FileNode1.Name = "FileNode"
        FileNode1.Text = "File"
        RemoveDuplicatesNode1.Name = "RemoveDuplicatesNode"
        RemoveDuplicatesNode1.Text = "Remove Duplicates"
        RemoveCWDuplicatesNode1.Name = "RemoveCWDuplicatesNode"
        RemoveCWDuplicatesNode1.Text = "Remove Clockwise Duplicates"
        RemoveEquivalentTracksNode1.Name = "RemoveEquivalentTracksNode"
        RemoveEquivalentTracksNode1.Text = "Remove Equivalent Tracks"
        RemoveUnfairTracksNode1.Name = "RemoveUnfairTracksNode"
        RemoveUnfairTracksNode1.Text = "Remove Unfair Tracks"
        EditNode1.Name = "EditNode"
        EditNode1.Text = "Edit"
        RandomNode1.Name = "RandomNode"
        RandomNode1.Text = "Random Search"
        SequentialNode1.Name = "SequentialNode"
        SequentialNode1.Text = "Sequential Search"
        AlwaysRemoveNode1.Name = "AlwaysRemoveNode"
        AlwaysRemoveNode1.Text = "Always Remove Duplicates"
        TrackWidthNode1.Name = "TrackWidthNode"
        TrackWidthNode1.Text = "Change Track Width"
        ToleranceNode1.Name = "ToleranceNode"
        ToleranceNode1.Text = "Change Tolerance"
        OptionsNode1.Name = "OptionsNode"
        OptionsNode1.Text = "Options"
        ToolsNode1.Name = "ToolsNode"
        ToolsNode1.Text = "Tools"
        LaneCalcNode1.Name = "LaneCalcNode"
        LaneCalcNode1.Text = "Lane Calculator"
        MenusNode1.Name = "MenusNode"
        MenusNode1.Text = "Menus"
        NotesNode1.Name = "NotesNode"
        NotesNode1.Text = "Notes"
        Me.tvHelp.Nodes.AddRange(New System.Windows.Forms.TreeNode() {IntroductionNode1, GridViewNode1, MenusNode1, NotesNode1})
        Me.tvHelp.ShowLines = False
        Me.tvHelp.Size = New System.Drawing.Size(582, 553)
        Me.tvHelp.TabIndex = 0
        '
        'gtmHelp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(13.0!, 26.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(582, 553)
        Me.Controls.Add(Me.tvHelp)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(6)
        Me.Name = "gtmHelp"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Help"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tvHelp As System.Windows.Forms.TreeView
End Class
