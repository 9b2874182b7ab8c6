<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GTM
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.dgvTrackData = New System.Windows.Forms.DataGridView()
        Me.SectionName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Number = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Angle = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Radius = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Length = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.msMenu = New System.Windows.Forms.MenuStrip()
        Me.msFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.msNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.msOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.msSaveAs = New System.Windows.Forms.ToolStripMenuItem()
        Me.msSample = New System.Windows.Forms.ToolStripMenuItem()
        Me.msExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.msEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.msRemoveDuplicates = New System.Windows.Forms.ToolStripMenuItem()
        Me.msRemoveReverse = New System.Windows.Forms.ToolStripMenuItem()
        Me.msRemoveEquivalent = New System.Windows.Forms.ToolStripMenuItem()
        Me.msRemoveUnfair = New System.Windows.Forms.ToolStripMenuItem()
        Me.msRemoveSimilar = New System.Windows.Forms.ToolStripMenuItem()
        Me.msClearSolutions = New System.Windows.Forms.ToolStripMenuItem()
        Me.msTools = New System.Windows.Forms.ToolStripMenuItem()
        Me.msRandom = New System.Windows.Forms.ToolStripMenuItem()
        Me.msSequential = New System.Windows.Forms.ToolStripMenuItem()
        Me.msZoomIn = New System.Windows.Forms.ToolStripMenuItem()
        Me.msZoomOut = New System.Windows.Forms.ToolStripMenuItem()
        Me.msViewSolutions = New System.Windows.Forms.ToolStripMenuItem()
        Me.msOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.msAlwaysRemove = New System.Windows.Forms.ToolStripMenuItem()
        Me.msWidth = New System.Windows.Forms.ToolStripMenuItem()
        Me.msChangeTolerance = New System.Windows.Forms.ToolStripMenuItem()
        Me.Tolerance = New System.Windows.Forms.ToolStripComboBox()
        Me.msChangeColor = New System.Windows.Forms.ToolStripMenuItem()
        Me.msTrackColor = New System.Windows.Forms.ToolStripMenuItem()
        Me.msCenterLineColor = New System.Windows.Forms.ToolStripMenuItem()
        Me.msSetAspectRatio = New System.Windows.Forms.ToolStripMenuItem()
        Me.msWindow = New System.Windows.Forms.ToolStripMenuItem()
        Me.msGridView = New System.Windows.Forms.ToolStripMenuItem()
        Me.msTrackView = New System.Windows.Forms.ToolStripMenuItem()
        Me.msCancel = New System.Windows.Forms.ToolStripMenuItem()
        Me.msViewRecipe = New System.Windows.Forms.ToolStripMenuItem()
        Me.msGraphicsToggle = New System.Windows.Forms.ToolStripMenuItem()
        Me.msView = New System.Windows.Forms.ToolStripMenuItem()
        Me.msNext = New System.Windows.Forms.ToolStripMenuItem()
        Me.msPrevious = New System.Windows.Forms.ToolStripMenuItem()
        Me.msRemoveTrack = New System.Windows.Forms.ToolStripMenuItem()
        Me.msIdentical = New System.Windows.Forms.ToolStripMenuItem()
        Me.msSameEdges = New System.Windows.Forms.ToolStripMenuItem()
        Me.msDifferentEdges = New System.Windows.Forms.ToolStripMenuItem()
        Me.msTitleBarToggle = New System.Windows.Forms.ToolStripMenuItem()
        Me.msLaneCalc = New System.Windows.Forms.ToolStripMenuItem()
        Me.msHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.msViewHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.msAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.ofdOpen = New System.Windows.Forms.OpenFileDialog()
        Me.sfdSave = New System.Windows.Forms.SaveFileDialog()
        Me.cdColor = New System.Windows.Forms.ColorDialog()
        Me.bgwSeqential = New System.ComponentModel.BackgroundWorker()
        Me.bgwEquivalent = New System.ComponentModel.BackgroundWorker()
        Me.bgwUnfair = New System.ComponentModel.BackgroundWorker()
        CType(Me.dgvTrackData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.msMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgvTrackData
        '
        Me.dgvTrackData.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvTrackData.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvTrackData.BackgroundColor = System.Drawing.SystemColors.ActiveCaption
        Me.dgvTrackData.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvTrackData.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.Sunken
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvTrackData.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvTrackData.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvTrackData.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.SectionName, Me.Number, Me.Angle, Me.Radius, Me.Length})
        Me.dgvTrackData.GridColor = System.Drawing.SystemColors.HotTrack
        Me.dgvTrackData.Location = New System.Drawing.Point(0, 24)
        Me.dgvTrackData.MultiSelect = False
        Me.dgvTrackData.Name = "dgvTrackData"
        Me.dgvTrackData.Size = New System.Drawing.Size(839, 349)
        Me.dgvTrackData.TabIndex = 0
        '
        'SectionName
        '
        Me.SectionName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.SectionName.DefaultCellStyle = DataGridViewCellStyle2
        Me.SectionName.HeaderText = "Section Name"
        Me.SectionName.Name = "SectionName"
        Me.SectionName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Number
        '
        Me.Number.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.Format = "N0"
        DataGridViewCellStyle3.NullValue = Nothing
        Me.Number.DefaultCellStyle = DataGridViewCellStyle3
        Me.Number.HeaderText = "Number of Sections"
        Me.Number.Name = "Number"
        Me.Number.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Angle
        '
        Me.Angle.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.Format = "N3"
        DataGridViewCellStyle4.NullValue = Nothing
        Me.Angle.DefaultCellStyle = DataGridViewCellStyle4
        Me.Angle.HeaderText = "Angle"
        Me.Angle.Name = "Angle"
        Me.Angle.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Radius
        '
        Me.Radius.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.Format = "N3"
        DataGridViewCellStyle5.NullValue = Nothing
        Me.Radius.DefaultCellStyle = DataGridViewCellStyle5
        Me.Radius.HeaderText = "Radius (to outer edge)"
        Me.Radius.Name = "Radius"
        Me.Radius.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Length
        '
        Me.Length.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.Format = "N3"
        DataGridViewCellStyle6.NullValue = Nothing
        Me.Length.DefaultCellStyle = DataGridViewCellStyle6
        Me.Length.HeaderText = "Outer Edge Length"
        Me.Length.Name = "Length"
        Me.Length.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'msMenu
        '
        Me.msMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.msFile, Me.msEdit, Me.msTools, Me.msWindow, Me.msCancel, Me.msViewRecipe, Me.msGraphicsToggle, Me.msView, Me.msRemoveTrack, Me.msTitleBarToggle, Me.msLaneCalc, Me.msHelp})
        Me.msMenu.Location = New System.Drawing.Point(0, 0)
        Me.msMenu.Name = "msMenu"
        Me.msMenu.Size = New System.Drawing.Size(839, 24)
        Me.msMenu.TabIndex = 1
        Me.msMenu.Text = "Menu"
        '
        'msFile
        '
        Me.msFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.msNew, Me.msOpen, Me.msSaveAs, Me.msSample, Me.msExit})
        Me.msFile.Name = "msFile"
        Me.msFile.Size = New System.Drawing.Size(37, 20)
        Me.msFile.Text = "File"
        '
        'msNew
        '
        Me.msNew.Name = "msNew"
        Me.msNew.Size = New System.Drawing.Size(145, 22)
        Me.msNew.Text = "New"
        '
        'msOpen
        '
        Me.msOpen.Name = "msOpen"
        Me.msOpen.Size = New System.Drawing.Size(145, 22)
        Me.msOpen.Text = "Open"
        '
        'msSaveAs
        '
        Me.msSaveAs.Name = "msSaveAs"
        Me.msSaveAs.Size = New System.Drawing.Size(145, 22)
        Me.msSaveAs.Text = "Save As"
        '
        'msSample
        '
        Me.msSample.Name = "msSample"
        Me.msSample.Size = New System.Drawing.Size(145, 22)
        Me.msSample.Text = "Sample Track"
        '
        'msExit
        '
        Me.msExit.Name = "msExit"
        Me.msExit.Size = New System.Drawing.Size(145, 22)
        Me.msExit.Text = "Exit"
        '
        'msEdit
        '
        Me.msEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.msRemoveDuplicates, Me.msRemoveReverse, Me.msRemoveEquivalent, Me.msRemoveUnfair, Me.msRemoveSimilar, Me.msClearSolutions})
        Me.msEdit.Name = "msEdit"
        Me.msEdit.Size = New System.Drawing.Size(39, 20)
        Me.msEdit.Text = "Edit"
        '
        'msRemoveDuplicates
        '
        Me.msRemoveDuplicates.Name = "msRemoveDuplicates"
        Me.msRemoveDuplicates.Size = New System.Drawing.Size(252, 22)
        Me.msRemoveDuplicates.Text = "Remove Duplicates"
        '
        'msRemoveReverse
        '
        Me.msRemoveReverse.Name = "msRemoveReverse"
        Me.msRemoveReverse.Size = New System.Drawing.Size(252, 22)
        Me.msRemoveReverse.Text = "Remove Clockwise Duplicates"
        '
        'msRemoveEquivalent
        '
        Me.msRemoveEquivalent.Name = "msRemoveEquivalent"
        Me.msRemoveEquivalent.Size = New System.Drawing.Size(252, 22)
        Me.msRemoveEquivalent.Text = "Remove Equivalent Tracks"
        '
        'msRemoveUnfair
        '
        Me.msRemoveUnfair.Name = "msRemoveUnfair"
        Me.msRemoveUnfair.Size = New System.Drawing.Size(252, 22)
        Me.msRemoveUnfair.Text = "Remove Unfair Tracks"
        '
        'msRemoveSimilar
        '
        Me.msRemoveSimilar.Name = "msRemoveSimilar"
        Me.msRemoveSimilar.Size = New System.Drawing.Size(252, 22)
        Me.msRemoveSimilar.Text = "Remove Somewhat Similar Tracks"
        '
        'msClearSolutions
        '
        Me.msClearSolutions.Name = "msClearSolutions"
        Me.msClearSolutions.Size = New System.Drawing.Size(252, 22)
        Me.msClearSolutions.Text = "Clear Solutions"
        '
        'msTools
        '
        Me.msTools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.msRandom, Me.msSequential, Me.msZoomIn, Me.msZoomOut, Me.msViewSolutions, Me.msOptions})
        Me.msTools.Name = "msTools"
        Me.msTools.Size = New System.Drawing.Size(48, 20)
        Me.msTools.Text = "Tools"
        '
        'msRandom
        '
        Me.msRandom.Name = "msRandom"
        Me.msRandom.Size = New System.Drawing.Size(280, 22)
        Me.msRandom.Text = "Random Search"
        '
        'msSequential
        '
        Me.msSequential.Name = "msSequential"
        Me.msSequential.Size = New System.Drawing.Size(280, 22)
        Me.msSequential.Text = "Sequential Search"
        '
        'msZoomIn
        '
        Me.msZoomIn.Name = "msZoomIn"
        Me.msZoomIn.Size = New System.Drawing.Size(280, 22)
        Me.msZoomIn.Text = "Zoom In (or drag right-mouse up)"
        '
        'msZoomOut
        '
        Me.msZoomOut.Name = "msZoomOut"
        Me.msZoomOut.Size = New System.Drawing.Size(280, 22)
        Me.msZoomOut.Text = "Zoom Out (or drag right-mouse down)"
        '
        'msViewSolutions
        '
        Me.msViewSolutions.Name = "msViewSolutions"
        Me.msViewSolutions.Size = New System.Drawing.Size(280, 22)
        Me.msViewSolutions.Text = "View Solutions"
        '
        'msOptions
        '
        Me.msOptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.msAlwaysRemove, Me.msWidth, Me.msChangeTolerance, Me.msChangeColor, Me.msSetAspectRatio})
        Me.msOptions.Name = "msOptions"
        Me.msOptions.Size = New System.Drawing.Size(280, 22)
        Me.msOptions.Text = "Options"
        '
        'msAlwaysRemove
        '
        Me.msAlwaysRemove.Checked = True
        Me.msAlwaysRemove.CheckOnClick = True
        Me.msAlwaysRemove.CheckState = System.Windows.Forms.CheckState.Checked
        Me.msAlwaysRemove.Name = "msAlwaysRemove"
        Me.msAlwaysRemove.Size = New System.Drawing.Size(215, 22)
        Me.msAlwaysRemove.Text = "Always Remove Duplicates"
        '
        'msWidth
        '
        Me.msWidth.Name = "msWidth"
        Me.msWidth.Size = New System.Drawing.Size(215, 22)
        Me.msWidth.Text = "Change Track Width"
        '
        'msChangeTolerance
        '
        Me.msChangeTolerance.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Tolerance})
        Me.msChangeTolerance.Name = "msChangeTolerance"
        Me.msChangeTolerance.Size = New System.Drawing.Size(215, 22)
        Me.msChangeTolerance.Text = "Change Tolerance"
        '
        'Tolerance
        '
        Me.Tolerance.Name = "Tolerance"
        Me.Tolerance.Size = New System.Drawing.Size(121, 23)
        '
        'msChangeColor
        '
        Me.msChangeColor.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.msTrackColor, Me.msCenterLineColor})
        Me.msChangeColor.Name = "msChangeColor"
        Me.msChangeColor.Size = New System.Drawing.Size(215, 22)
        Me.msChangeColor.Text = "Change Colors"
        '
        'msTrackColor
        '
        Me.msTrackColor.Name = "msTrackColor"
        Me.msTrackColor.Size = New System.Drawing.Size(166, 22)
        Me.msTrackColor.Text = "Track Color"
        '
        'msCenterLineColor
        '
        Me.msCenterLineColor.Name = "msCenterLineColor"
        Me.msCenterLineColor.Size = New System.Drawing.Size(166, 22)
        Me.msCenterLineColor.Text = "Center Line Color"
        '
        'msSetAspectRatio
        '
        Me.msSetAspectRatio.Name = "msSetAspectRatio"
        Me.msSetAspectRatio.Size = New System.Drawing.Size(215, 22)
        Me.msSetAspectRatio.Text = "Set Aspect Ratio"
        '
        'msWindow
        '
        Me.msWindow.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.msGridView, Me.msTrackView})
        Me.msWindow.Name = "msWindow"
        Me.msWindow.Size = New System.Drawing.Size(63, 20)
        Me.msWindow.Text = "Window"
        '
        'msGridView
        '
        Me.msGridView.Name = "msGridView"
        Me.msGridView.Size = New System.Drawing.Size(131, 22)
        Me.msGridView.Text = "Grid View"
        '
        'msTrackView
        '
        Me.msTrackView.Name = "msTrackView"
        Me.msTrackView.Size = New System.Drawing.Size(131, 22)
        Me.msTrackView.Text = "Track View"
        '
        'msCancel
        '
        Me.msCancel.Name = "msCancel"
        Me.msCancel.Size = New System.Drawing.Size(55, 20)
        Me.msCancel.Text = "Cancel"
        '
        'msViewRecipe
        '
        Me.msViewRecipe.Name = "msViewRecipe"
        Me.msViewRecipe.Size = New System.Drawing.Size(82, 20)
        Me.msViewRecipe.Text = "View Recipe"
        '
        'msGraphicsToggle
        '
        Me.msGraphicsToggle.Name = "msGraphicsToggle"
        Me.msGraphicsToggle.Size = New System.Drawing.Size(105, 20)
        Me.msGraphicsToggle.Text = "Graphics Toggle"
        '
        'msView
        '
        Me.msView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.msNext, Me.msPrevious})
        Me.msView.Name = "msView"
        Me.msView.Size = New System.Drawing.Size(44, 20)
        Me.msView.Text = "View"
        '
        'msNext
        '
        Me.msNext.Name = "msNext"
        Me.msNext.Size = New System.Drawing.Size(177, 22)
        Me.msNext.Text = "Next (down arrow)"
        '
        'msPrevious
        '
        Me.msPrevious.Name = "msPrevious"
        Me.msPrevious.Size = New System.Drawing.Size(177, 22)
        Me.msPrevious.Text = "Previous (up arrow)"
        '
        'msRemoveTrack
        '
        Me.msRemoveTrack.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.msIdentical, Me.msSameEdges, Me.msDifferentEdges})
        Me.msRemoveTrack.Name = "msRemoveTrack"
        Me.msRemoveTrack.Size = New System.Drawing.Size(62, 20)
        Me.msRemoveTrack.Text = "Remove"
        '
        'msIdentical
        '
        Me.msIdentical.Name = "msIdentical"
        Me.msIdentical.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D), System.Windows.Forms.Keys)
        Me.msIdentical.Size = New System.Drawing.Size(249, 22)
        Me.msIdentical.Text = "This and identical tracks"
        '
        'msSameEdges
        '
        Me.msSameEdges.Name = "msSameEdges"
        Me.msSameEdges.Size = New System.Drawing.Size(249, 22)
        Me.msSameEdges.Text = "Tracks with these edge lengths"
        '
        'msDifferentEdges
        '
        Me.msDifferentEdges.Name = "msDifferentEdges"
        Me.msDifferentEdges.Size = New System.Drawing.Size(249, 22)
        Me.msDifferentEdges.Text = "Track without these edge lengths"
        '
        'msTitleBarToggle
        '
        Me.msTitleBarToggle.Name = "msTitleBarToggle"
        Me.msTitleBarToggle.Size = New System.Drawing.Size(102, 20)
        Me.msTitleBarToggle.Text = "Title Bar Toggle"
        '
        'msLaneCalc
        '
        Me.msLaneCalc.Name = "msLaneCalc"
        Me.msLaneCalc.Size = New System.Drawing.Size(101, 20)
        Me.msLaneCalc.Text = "Lane Calculator"
        '
        'msHelp
        '
        Me.msHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.msViewHelp, Me.msAbout})
        Me.msHelp.Name = "msHelp"
        Me.msHelp.Size = New System.Drawing.Size(44, 20)
        Me.msHelp.Text = "Help"
        '
        'msViewHelp
        '
        Me.msViewHelp.Name = "msViewHelp"
        Me.msViewHelp.Size = New System.Drawing.Size(152, 22)
        Me.msViewHelp.Text = "View Help"
        '
        'msAbout
        '
        Me.msAbout.Name = "msAbout"
        Me.msAbout.Size = New System.Drawing.Size(152, 22)
        Me.msAbout.Text = "About"
        '
        'ofdOpen
        '
        Me.ofdOpen.FileName = "OpenFileDialog1"
        '
        'cdColor
        '
        Me.cdColor.AllowFullOpen = False
        Me.cdColor.AnyColor = True
        Me.cdColor.SolidColorOnly = True
        '
        'bgwSeqential
        '
        Me.bgwSeqential.WorkerSupportsCancellation = True
        '
        'bgwEquivalent
        '
        Me.bgwEquivalent.WorkerSupportsCancellation = True
        '
        'bgwUnfair
        '
        Me.bgwUnfair.WorkerSupportsCancellation = True
        '
        'GTM
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(839, 373)
        Me.Controls.Add(Me.dgvTrackData)
        Me.Controls.Add(Me.msMenu)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MainMenuStrip = Me.msMenu
        Me.Name = "GTM"
        Me.Text = "Graphic Track Maker"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.dgvTrackData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.msMenu.ResumeLayout(False)
        Me.msMenu.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgvTrackData As System.Windows.Forms.DataGridView
    Friend WithEvents msMenu As System.Windows.Forms.MenuStrip
    Friend WithEvents msFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msTools As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msRandom As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msSaveAs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ofdOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents sfdSave As System.Windows.Forms.SaveFileDialog
    Friend WithEvents msExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msZoomIn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msZoomOut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msWindow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msGridView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msTrackView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msViewSolutions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msSequential As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msRemoveDuplicates As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msRemoveReverse As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msAlwaysRemove As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msChangeTolerance As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Tolerance As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents msWidth As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cdColor As System.Windows.Forms.ColorDialog
    Friend WithEvents msChangeColor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msTrackColor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msCenterLineColor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents bgwSeqential As System.ComponentModel.BackgroundWorker
    Friend WithEvents msCancel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msViewRecipe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msClearSolutions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msGraphicsToggle As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msRemoveTrack As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msNext As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msPrevious As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msRemoveEquivalent As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents bgwEquivalent As System.ComponentModel.BackgroundWorker
    Friend WithEvents msTitleBarToggle As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msViewHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msSample As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msRemoveUnfair As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents bgwUnfair As System.ComponentModel.BackgroundWorker
    Friend WithEvents msLaneCalc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SectionName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Number As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Angle As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Radius As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Length As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents msIdentical As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msSameEdges As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msDifferentEdges As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msRemoveSimilar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msSetAspectRatio As System.Windows.Forms.ToolStripMenuItem

End Class
