' Lets a user enter a set of track sections in a grid, then searches the orders and turn
' directions of those sections for layouts that close into a loop, keeps those layouts as coded
' strings, and lets the user view, prune, save and reload them. Grid edits flow through
' CellEndEdit into CreateListOfSections, which rebuilds the section pool, holds out a start
' section and sizes the search. The searches run on bgwSeqential; they build candidate tracks in
' CheckTrack and test them in CheckForLoop. The pruning commands rebuild each stored string with
' CreateCurrentTrack, and the heavier ones run on bgwEquivalent and bgwUnfair. The Find predicates
' share their search keys through fields such as m_strName, which must be set just before each
' call, and worker threads reach the form through Invoke of DisplayGraphics and the title bar
' delegate.
Imports System.IO

Public Class GTM
    ''' <summary>
    ''' Pool of sections built from the grid rows, one entry per copy in Number, with the start
    ''' section taken out. Searches and CreateCurrentTrack clone sections from it by name rather
    ''' than changing the pool entries.
    ''' </summary>
    Private m_trkAllSections As New clsTrack
    ''' <summary>
    ''' Track being built, measured and drawn. CheckTrack, CreateCurrentTrack, IsEquivalent and the
    ''' viewer all clear and refill it, so it holds only the last layout worked on.
    ''' </summary>
    Private m_trkCurrentTrack As New clsTrack
    ''' <summary>
    ''' Found loops, each coded as pairs of a section name and a direction digit: 0 for straight, 1
    ''' for a negative angle, 2 for a positive one. The start section is not part of the string.
    ''' </summary>
    Private m_losFoundTracks As New List(Of String)
    ''' <summary>
    ''' Section held out of the pool to begin every layout. It is the first curved section in pool
    ''' order, or the first section when none curves.
    ''' </summary>
    Private m_csStartSection As New clsSection
    Friend WithEvents m_cdgTrackData As New CustomDataGridView
    Friend WithEvents m_cdgLaneCalc As New CustomDataGridView
    Private m_bmpDrawingSurface As Bitmap
    ''' <summary>
    ''' Track width, in the same units as section lengths. Curves are measured along their centre
    ''' line, at Radius minus half this width.
    ''' </summary>
    Private m_decWidth As Decimal = 3
    ''' <summary>
    ''' Upper limit on the width. CreateListOfSections sets it to the average section size, and
    ''' msWidth refuses widths at or above it.
    ''' </summary>
    Private m_decMaxWidth As Decimal = 3
    ''' <summary>
    ''' Floor passed to the resize calls and the low end of the tolerance list. It is kept at one
    ''' sixth of the width, which is 0.5 for the starting width of 3.
    ''' </summary>
    Private m_decMinWidth As Decimal = m_decWidth / 6
    ''' <summary>
    ''' Zoom step. Zooming out multiplies sizes by 0.9 and zooming in by 1 / 0.9, about 1.111, so
    ''' one step each way returns to the same size.
    ''' </summary>
    Private m_decRatio As Decimal = 0.9D
    ''' <summary>
    ''' Smallest value typed in the Length column, not the derived curve length. IsEquivalent uses
    ''' it as the distance step when sampling two tracks.
    ''' </summary>
    Private m_decSmallestSection As Decimal
    ''' <summary>
    ''' Start point of every drawn or measured track, in bitmap coordinates. It begins at the form
    ''' centre, with Y unscaled, and moves when the user drags with the left button. CheckForLoop
    ''' requires a layout to end near it.
    ''' </summary>
    Private m_decStartX As Decimal
    Private m_decStartY As Decimal
    Private m_sdbTrackColor As Brush
    Private m_sdcCenterLineColor As Color
    ''' <summary>
    ''' Last mouse position, with Y already unscaled, so each MouseMove applies only the movement
    ''' since the previous event.
    ''' </summary>
    Private m_intMouseStartX As Integer
    Private m_intMouseStartY As Integer
    ''' <summary>
    ''' Key compared by Duplicates. It is set to a coded solution, or to its reverse, just before
    ''' each Find or RemoveAll.
    ''' </summary>
    Private m_strCurrentMember As String
    ''' <summary>
    ''' Key compared by CurrentSection. Every Find on a track sets it first, and it holds only the
    ''' name set most recently, whichever thread set it.
    ''' </summary>
    Private m_strName As String
    Private m_blnGraphicsOn As Boolean
    Private m_blnTitleBarOn As Boolean
    ''' <summary>
    ''' Number of layouts tried: one per direction pattern in a sequential search, and one per
    ''' random layout otherwise. It feeds the time-left figure and the estimated total.
    ''' </summary>
    Private m_dblCounter As Double
    ''' <summary>
    ''' Number of solutions kept after duplicate and pruning steps, shown as Found in the title.
    ''' </summary>
    Private m_dblReducedFoundCount As Double
    ''' <summary>
    ''' True while one found track is on screen in the viewer loop. Next, Previous and the removal
    ''' commands set it False so the loop moves on, and closing the form is refused while it is
    ''' True.
    ''' </summary>
    Private m_blnViewingOne As Boolean = False
    ''' <summary>
    ''' False while the viewer loop runs; Escape, Cancel or an emptied list set it True to end that
    ''' loop. UpdateTitleBarMethod writes the title only while it is True.
    ''' </summary>
    Private m_blnDoneViewing As Boolean = True
    Private m_intViewingIndex As Integer
    ''' <summary>
    ''' Step added to the viewing index when the viewer's wait ends: 1 for Next, -1 for Previous,
    ''' and 0 after a removal so the same position is drawn again.
    ''' </summary>
    Private m_intIndexIncrement As Integer = 1
    ''' <summary>
    ''' Number of distinct layouts, orders times turn directions, computed in CreateListOfSections.
    ''' It is also the end count of a sequential search.
    ''' </summary>
    Private m_dblTotalNoLoops As Double
    ''' <summary>
    ''' Sections in a layout, not counting the start section.
    ''' </summary>
    Private m_intTotalSections As Integer
    ''' <summary>
    ''' Unsaved-change flag read by SaveChanges. Searches, pruning and colour changes set it, and a
    ''' completed save clears it.
    ''' </summary>
    Private m_blnChange As Boolean = False
    Private m_strSaveCell As String = ""
    ''' <summary>
    ''' Names of the pool sections joined in pool order, one character each. The searches split it
    ''' back into one-character names.
    ''' </summary>
    Private m_strOriginalSet As String = ""
    ''' <summary>
    ''' Curved sections in the pool after the start section is removed. A sequential search tries 2
    ''' to this power direction patterns for each order.
    ''' </summary>
    Private m_intCurveCount As Integer
    ''' <summary>
    ''' Key compared by CurrentSolution when msIdentical removes every copy of the viewed track.
    ''' </summary>
    Private m_strCurrentTrack As String
    ''' <summary>
    ''' Every closed loop detected, duplicates included. It is written first in a saved file and
    ''' used as the found count in the estimate of the total.
    ''' </summary>
    Private m_dblTotalFound As Double
    ''' <summary>
    ''' File name without its folder, shown in the save prompt and proposed by the save dialog.
    ''' </summary>
    Private m_strCurrentFile As String = ""
    ''' <summary>
    ''' Scale given to each section by CreateListOfSections, chosen so that about
    ''' m_decSectionsPerScreenHeight average sections fit the form height.
    ''' </summary>
    Private m_decScaleFactor As Decimal = 10
    Private m_decSectionsPerScreenHeight As Decimal = 10
    ''' <summary>
    ''' Largest distance, in X and in Y separately, at which a track end still counts as back at the
    ''' start, and at which IsEquivalent counts two tracks as matching. It starts at one sixth of
    ''' the width.
    ''' </summary>
    Private m_decTolerance As Decimal = Math.Round(m_decMinWidth, 2)
    ''' <summary>
    ''' Text appended to the title during a sequential search to show its end count; it is emptied
    ''' when the search ends.
    ''' </summary>
    Private m_strSequenceTotal As String
    ''' <summary>
    ''' Lets worker threads update the title through Invoke, so the form's text is set on the form's
    ''' own thread.
    ''' </summary>
    Private m_utDelegate As UpdateTitleBar = AddressOf UpdateTitleBarMethod        'Delegate 
    ''' <summary>
    ''' Times a sequential search; DisplayTime divides its elapsed time by m_dblCounter.
    ''' </summary>
    Private m_swLoopTime As New Stopwatch
    ''' <summary>
    ''' Throttle for title updates; it is restarted each time UpdateTitleBarMethod writes.
    ''' </summary>
    Private m_swTitleBar As Stopwatch = Stopwatch.StartNew()
    ''' <summary>
    ''' Menu texts for the toggles: index 0 is shown while the feature is on, index 1 while it is
    ''' off.
    ''' </summary>
    Private m_strGraphicsToggle() As String
    Private m_strTitleBarToggle() As String
    Private m_blnFirstMark As Boolean = True
    ''' <summary>
    ''' ShowEquivalentProcess sets this True while it shows an example; Down or Next set it False to
    ''' go on.
    ''' </summary>
    Private m_blnPause As Boolean = False
    ''' <summary>
    ''' When True, Remove Equivalent shows each equivalent pair and keeps both tracks instead of
    ''' removing one.
    ''' </summary>
    Friend m_blnExample As Boolean = False
    ''' <summary>
    ''' Tolerance in force before Remove Similar widened it. bgwEquivalent_RunWorkerCompleted puts
    ''' it back when it is not zero.
    ''' </summary>
    Private m_decSavedTolerance As Decimal
    ''' <summary>
    ''' Converts degrees to radians; 90 degrees gives about 1.5708.
    ''' </summary>
    Private Const c_decDegToRad As Decimal = Math.PI / 180

    ''' <summary>
    ''' Only the first busy worker of the three is asked to stop, because the checks form an ElseIf
    ''' chain. CancelAsync only sets CancellationPending, which each DoWork loop polls. Setting
    ''' m_blnDoneViewing to True also ends the solution viewer loop, where the Cancel item is shown.
    ''' </summary>
    Private Sub msCancel_Click(sender As Object, e As System.EventArgs) Handles msCancel.Click
        'Cancels BackgroundWorker operations.

        If bgwSeqential.IsBusy Then
            If MessageBox.Show("Are you sure you want to cancel " & _
                        "this operation?", "Cancelling Search", MessageBoxButtons.OKCancel, _
                        MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = _
                        Windows.Forms.DialogResult.OK Then
                bgwSeqential.CancelAsync()
            End If
        ElseIf bgwEquivalent.IsBusy Then
            If MessageBox.Show("Are you sure you want to cancel " & _
                        "this operation?", "Cancelling Search", MessageBoxButtons.OKCancel, _
                        MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = _
                        Windows.Forms.DialogResult.OK Then
                bgwEquivalent.CancelAsync()
            End If
        ElseIf bgwUnfair.IsBusy Then
            If MessageBox.Show("Are you sure you want to cancel " & _
                        "this operation?", "Cancelling Search", MessageBoxButtons.OKCancel, _
                        MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = _
                        Windows.Forms.DialogResult.OK Then
                bgwUnfair.CancelAsync()
            End If
        End If
        m_blnDoneViewing = True

    End Sub     'msCancel_Click

    ''' <summary>
    ''' Returns False when the user chooses Cancel, here or in the save dialog. Callers then stop what
    ''' they were doing.
    ''' </summary>
    Private Function SaveChanges() As Boolean
        'Boolean to see whether changes are saved.

        If m_blnChange Then

            'Save changes prompt
            Dim dlgrAnswer As DialogResult
            ' The placeholder stays in m_strCurrentFile, so answering Yes makes the save dialog
            ' offer it as the file name.
            If m_strCurrentFile = "" Then
                m_strCurrentFile = "this file"
            End If
            dlgrAnswer = MessageBox.Show("Do you want to save changes to " & m_strCurrentFile & "?", _
                "Save changes?", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
            If dlgrAnswer = DialogResult.Yes Then
                ' msSaveAs_Click clears m_blnChange only when a file is written, so closing the
                ' save dialog without saving makes this return False.
                msSaveAs.PerformClick()
                Return Not m_blnChange
            ElseIf dlgrAnswer = DialogResult.Cancel Then
                Return False
            End If
        End If
        Return True
    End Function        'SaveChanges

    Private Sub GTM_DoubleClick(sender As Object, e As System.EventArgs) Handles Me.DoubleClick

    End Sub

    Private Sub GTM_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing    'Set Form events

        ' Closing is refused while the viewer loop or any search or pruning worker runs; Cancel or
        ' Escape must end those first.
        If m_blnViewingOne Or bgwSeqential.IsBusy Or bgwEquivalent.IsBusy Or bgwUnfair.IsBusy Then
            e.Cancel = True
        ElseIf Not SaveChanges() Then
            e.Cancel = True
        End If

    End Sub         'GTM_FormClosing

    Private Sub GTM_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        'This helps program close releasing all memory.

        m_trkAllSections = Nothing
        m_cdgTrackData.Dispose()
        m_cdgTrackData = Nothing
        m_cdgLaneCalc.Dispose()
        m_cdgLaneCalc = Nothing
        m_trkCurrentTrack = Nothing
        m_losFoundTracks = Nothing
        m_csStartSection = Nothing
        m_utDelegate = Nothing
        m_swLoopTime = Nothing

    End Sub         'GTM_FormClosed

    Private Sub GTM_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load

        'Initialize all statements
        dgvTrackData.Visible = False
        gtmLaneCalc.dgvLaneCalc.Visible = False
        InitializeTrackDataGrid()
        InitializeLaneCalcDataGrid()


        ' The bitmap is as wide as the client area and as tall as its height unscaled by the
        ' aspect ratio. DisplayGraphics then shrinks it back with ScaleY, so tracks are laid out
        ' without distortion.
        m_bmpDrawingSurface = New Bitmap(Me.ClientRectangle.Width, UnscaleY(Me.ClientRectangle.Height), _
                            System.Drawing.Imaging.PixelFormat.Format32bppPArgb)
        Tolerance.Text = "Tolerance"
        ' Fills the tolerance list from one sixth of the width up to the width and selects the
        ' current tolerance.
        SetToleranceComboBox()
        m_sdbTrackColor = Brushes.Gray
        m_sdcCenterLineColor = Color.White
        msCancel.Visible = False
        msViewRecipe.Visible = False
        msLaneCalc.Visible = False
        m_strGraphicsToggle = {"Graphics Off (Spacebar)", "Graphics On (Spacebar)"}
        m_strTitleBarToggle = {"TitleBar Off (Enter)", "TitleBar On (Enter)"}
        msRemoveTrack.Visible = False
        msView.Visible = False
        msEdit.Enabled = False
        msTools.Enabled = False
        msWindow.Enabled = False
        Me.MaximizeBox = False

        ' Leaves both graphics and title bar on, with their menu items hidden until a search
        ' starts.
        Me.GraphicsAndTitleBarVisible(False)

    End Sub             'GTM_Load

    ''' <summary>
    ''' Copies layout and column settings from a designer grid onto a CustomDataGridView built in
    ''' code. Column names are copied, so the rest of the code can address cells by names such as
    ''' "Length" or "Angle". The row count is copied as well, so the copy starts with the same
    ''' number of rows.
    ''' </summary>
    Private Sub InitializeDataGrid(ByRef cdgDataGrid As CustomDataGridView, ByVal dgvDataGrid As DataGridView)
        'Sets properties of cdgDataGrid to those of dgvDataGrid

        With cdgDataGrid
            .ColumnCount = dgvDataGrid.ColumnCount
            .RowCount = dgvDataGrid.RowCount

            .ColumnHeadersDefaultCellStyle = dgvDataGrid.ColumnHeadersDefaultCellStyle
            .AutoSizeColumnsMode = dgvDataGrid.AutoSizeColumnsMode
            .ColumnHeadersHeightSizeMode = dgvDataGrid.ColumnHeadersHeightSizeMode

            .BackgroundColor = dgvDataGrid.BackgroundColor
            .BorderStyle = dgvDataGrid.BorderStyle
            .CellBorderStyle = dgvDataGrid.CellBorderStyle
            .ColumnHeadersDefaultCellStyle = dgvDataGrid.ColumnHeadersDefaultCellStyle
            .GridColor = dgvDataGrid.GridColor

            For intCol = 0 To .ColumnCount - 1
                .Columns(intCol).HeaderText = dgvDataGrid.Columns(intCol).HeaderText
                .Columns(intCol).DefaultCellStyle = dgvDataGrid.Columns(intCol).DefaultCellStyle
                .Columns(intCol).Name = dgvDataGrid.Columns(intCol).Name
                .Columns(intCol).SortMode = dgvDataGrid.Columns(intCol).SortMode
                .Columns(intCol).ReadOnly = dgvDataGrid.Columns(intCol).ReadOnly
            Next
            .MultiSelect = dgvDataGrid.MultiSelect
            .Location = dgvDataGrid.Location
            .Size = dgvDataGrid.Size
            .Anchor = dgvDataGrid.Anchor
        End With
    End Sub     'InitializeDataGrid

    Private Sub InitializeLaneCalcDataGrid()
        'Initializes Lane Calculator datagrid control

        m_cdgLaneCalc.Rows.Clear()
        InitializeDataGrid(m_cdgLaneCalc, gtmLaneCalc.dgvLaneCalc)
        ' Columns 2 and 3 receive the lane lengths and stagger that RecalculateLanes computes; the
        ' colour marks them apart from the columns the user fills.
        m_cdgLaneCalc.Columns(2).DefaultCellStyle.BackColor = SystemColors.GradientActiveCaption
        m_cdgLaneCalc.Columns(3).DefaultCellStyle.BackColor = SystemColors.GradientActiveCaption
        m_cdgLaneCalc.Parent() = gtmLaneCalc

    End Sub     'InitializeLaneCalcDataGrid

    Private Sub InitializeTrackDataGrid()
        'Initializes m_cdgTrackData, m_trkAllSections, and m_trkCurrentTrack

        Me.KeyPreview = True

        m_cdgTrackData.Rows.Clear()

        m_trkAllSections = Nothing
        m_trkCurrentTrack = Nothing
        m_losFoundTracks = Nothing

        ' Fresh objects replace the old ones, so the pool, the current track and the solution list
        ' all start empty.
        m_trkAllSections = New clsTrack
        m_trkCurrentTrack = New clsTrack
        m_losFoundTracks = New List(Of String)

        ' Start point at the form centre. Y uses the unscaled height because tracks are laid out
        ' on the bitmap before ScaleY shrinks it.
        m_decStartX = CType(Me.Width / 2, Decimal)
        m_decStartY = CType(UnscaleY(Me.Height) / 2, Decimal)
        m_strCurrentFile = ""

        InitializeDataGrid(m_cdgTrackData, dgvTrackData)

        m_cdgTrackData.Parent() = Me

    End Sub                         'InitializeTrackDataGrid

    ''' <summary>
    ''' Rebuilds the section pool from the grid, picks the start section, sets every section's scale
    ''' and works out the size of the search. It runs after grid edits and after width, tolerance,
    ''' colour or aspect changes. For each row with Number n it adds n sections. A curve's length is
    ''' taken along its centre line, (Radius - width / 2) x angle in radians, so sample row A
    ''' (radius 9, angle 90, width 3) gives 7.5 x 1.5708 = 11.781. Nothing happens while EmptyCell
    ''' is True.
    ''' </summary>
    Private Sub CreateListOfSections()
        'Adds sectionnames into data in m_trkAllSections

        If Not EmptyCell() And m_cdgTrackData.RowCount > 1 Then

            '-----Following runs if sections have been entered in additions are made----
            'EmptyCell checks for if cells empty
            'Next 11 lines finds number of sections for each corresponding section name

            msEdit.Enabled = True
            msTools.Enabled = True
            msWindow.Enabled = True

            Dim decMinDistance As Decimal
            Dim losSectionNumber As New List(Of Integer)
            Dim clsSec As clsSection
            m_intCurveCount = 0
            m_trkAllSections.Clear()
            ' Seeded from the first row, so the loop can only lower it; the sample's Length column
            ' gives 6.
            m_decSmallestSection = CType(m_cdgTrackData.Item("Length", 0).Value, Decimal)

            For Each row As DataGridViewRow In m_cdgTrackData.Rows
                If Not row.IsNewRow Then
                    losSectionNumber.Add(CType(row.Cells.Item("Number").Value, Integer))    'Finds number of sections for each section name
                    For intSectCount = 1 To CType(row.Cells.Item("Number").Value, Integer)
                        clsSec = New clsSection
                        With clsSec
                            .Name = row.Cells.Item("SectionName").Value.ToString    'Name of section
                            If CType(row.Cells.Item("Angle").Value, Decimal) = 0 Then
                                .SectionLength = CType(row.Cells.Item("Length").Value, Decimal)
                            Else
                                .SectionLength = (CType(row.Cells.Item("Radius").Value, Decimal) - m_decWidth / 2) _
                                                    * CType(row.Cells.Item("Angle").Value, Decimal) * c_decDegToRad      'Finds section length
                            End If
                            If CType(row.Cells.Item("Length").Value, Decimal) < m_decSmallestSection Then 'Finds smallest section Lngth
                                m_decSmallestSection = CType(row.Cells.Item("Length").Value, Decimal)
                            End If
                            .Angle = CType(row.Cells.Item("Angle").Value, Decimal)    'Angle of section
                            .Width = m_decWidth
                            .TrackColor = m_sdbTrackColor
                            .CenterLineColor = m_sdcCenterLineColor
                            ' Angles under 60 add their Length, and sharper curves add their
                            ' Radius, to a running size total. Divided by the number of sections,
                            ' this total gives the average size used for the scale and the width
                            ' limit.
                            If .Angle < 60 Then
                                decMinDistance += CType(row.Cells.Item("Length").Value, Decimal)
                            Else
                                decMinDistance += CType(row.Cells.Item("Radius").Value, Decimal)
                            End If
                            If Not .Angle = 0 Then
                                m_intCurveCount += 1    'Gets number of curves
                            End If
                        End With

                        m_trkAllSections.Add(clsSec)    'Adds section to m_trkAllSections
                        clsSec = Nothing

                    Next            'Adds more sections of same type depending on number dictated

                End If          'Not row.IsNewRow
            Next                'Makes a list of sections

            m_trkAllSections.Tolerance = m_decTolerance
            ' Worked example: the sample adds 6 x 9 + 4 x 9.425 + 3 x 15 + 9 + 6 = 151.7 over 15
            ' sections, an average of about 10.11. The sum is taken before the start section is
            ' subtracted below.
            Dim decAverageWidth As Decimal = decMinDistance / losSectionNumber.Sum
            ' This scale fits m_decSectionsPerScreenHeight average sections into the form height.
            ' It is then widened by the aspect ratio to match the unscaled bitmap height.
            m_decScaleFactor = Me.Height / (m_decSectionsPerScreenHeight * decAverageWidth)
            m_decScaleFactor = CDec(m_decScaleFactor * (SetAspectRatio.m_intWidth / SetAspectRatio.m_intHeight))
            m_decMaxWidth = decAverageWidth   'Setting maximum width

            For Each sectionEach As clsSection In m_trkAllSections
                sectionEach.ScaleFactor = m_decScaleFactor
            Next                'Set the scalefactors for each section

            ' The start section is the first curve in pool order, so every layout opens with it
            ' fixed and the searches vary only what follows. With no curve at all, the first
            ' section is used.
            m_csStartSection = Nothing
            For Each clsEach As clsSection In m_trkAllSections
                If clsEach.Angle <> 0 Then
                    m_csStartSection = clsEach
                    Exit For
                End If
            Next

            If IsNothing(m_csStartSection) Then
                m_csStartSection = m_trkAllSections(0)
            End If

            ' The row whose name matches the start section loses one copy from its count, so the
            ' count of orders below leaves it out. Row indexes match list indexes because the list
            ' was filled in row order.
            For Each rowEach As DataGridViewRow In m_cdgTrackData.Rows
                If rowEach.Cells.Item("SectionName").Value.ToString = m_csStartSection.Name Then
                    losSectionNumber(rowEach.Index) -= 1
                    Exit For
                End If
            Next

            ' That object itself is taken out of the pool, leaving one curve fewer to vary in
            ' direction.
            m_trkAllSections.Remove(m_csStartSection)
            m_intCurveCount -= 1
            m_trkAllSections.TrackComplete = True

            ' The current track starts as a copy of the pool, so the track view has something to
            ' draw before any search.
            m_trkCurrentTrack.Clear()
            m_trkCurrentTrack.CloneTrack(m_trkAllSections)

            '----Creates string showing total number of possible loops added in title bar----
            '----Also it shows total number of possible sequence when using a sequence search

            Dim dblUpper As Double = 1
            For Each intNumber As Integer In losSectionNumber
                dblUpper *= Factorial(intNumber)
            Next                    'Multiplies together the factorials for duplicate sections
            Dim dblLower As Double = (2 ^ m_intCurveCount)      'Number of direction combinations of the curves
            m_intTotalSections = losSectionNumber.Sum
            m_dblTotalNoLoops = Factorial(m_intTotalSections) * dblLower / dblUpper     'Determines total number of possibilities
            ' The names joined in pool order, so repeated names sit next to each other, for
            ' example "AAAAABBBBCCCFG" for the sample.
            m_strOriginalSet = ""
            For Each clsEachSection As clsSection In m_trkAllSections
                m_strOriginalSet &= clsEachSection.Name
            Next
            losSectionNumber = Nothing
            ' This is only a warning; the width is not changed here.
            If m_decWidth >= m_decMaxWidth Then
                MessageBox.Show("Your track width (" & m_decWidth.ToString & ") exceeds the average section " & _
                                    "width (" & Math.Round(m_decMaxWidth, 1).ToString & ")", _
                                    "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End If

    End Sub            'CreateListOfSections

    ''' <summary>
    ''' Multiplies from n down to 2, so 0, 1 and negatives give 1, and 4 gives 24. The result is a
    ''' Double so that counts can grow past Long; 21 already gives more than a Long holds.
    ''' </summary>
    Private Function Factorial(intN As Integer) As Double
        'Gives factorial answer returned as double

        Dim dblTotal As Double = 1
        For I = intN To 2 Step -1
            dblTotal *= I
        Next
        Return dblTotal

    End Function            'Factorial

    Private Sub GTM_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) _
                                                        Handles Me.Paint        'Set Form event

        ' Paint redraws only in track view with no worker running; while a worker runs, drawing
        ' comes from TrackCalc.
        If Not m_cdgTrackData.Visible Then
            If Not bgwSeqential.IsBusy Then
                If Not bgwEquivalent.IsBusy Then
                    If Not bgwUnfair.IsBusy Then
                        DisplayGraphics()
                    End If
                End If
            End If
        End If

    End Sub         'GTM_Paint

    ''' <summary>
    ''' Copies the prepared bitmap onto the form, scaling Y by height / width of the aspect ratio so
    ''' the bitmap, laid out at unscaled height, fits the client area. Nothing is drawn when the
    ''' current track is empty or graphics are off.
    ''' </summary>
    Private Sub DisplayGraphics()
        'Display track graphics

        ' A worker thread hands the drawing to the form's thread.
        If InvokeRequired Then
            Invoke(New MethodInvoker(AddressOf DisplayGraphics))
        ElseIf m_trkCurrentTrack.Count > 0 Then
            If m_blnGraphicsOn Then
                Dim g As Graphics = Me.CreateGraphics()
                With g
                    .ScaleTransform(1, ScaleY(1))
                    .DrawImageUnscaled(m_bmpDrawingSurface, 0, 0)
                    .Dispose()
                End With
            End If
        End If

    End Sub         'DisplayGraphics

    ''' <summary>
    ''' Lays out m_trkCurrentTrack through CalculateTrack, passing the bitmap, the start section,
    ''' the start point and the graphics flag, and returns that call's result. CheckTrack passes
    ''' True and tests for a loop only when the result is True. The bitmap is then shown when
    ''' graphics are on.
    ''' </summary>
    Private Function TrackCalc(Optional ByVal blnCheckDistance As Boolean = False) As Boolean
        'Calculates track and displays graphics

        TrackCalc = m_trkCurrentTrack.CalculateTrack(m_bmpDrawingSurface, m_csStartSection, m_decStartX, _
                                                     m_decStartY, m_blnGraphicsOn, blnCheckDistance)
        If m_blnGraphicsOn Then
            DisplayGraphics()
        End If

    End Function                'TrackCalc

    ''' <summary>
    ''' Both flags are set False and then toggled with PerformClick, so each ends True with its menu
    ''' text in the on state whatever blnState is. blnState only decides whether the toggle items
    ''' stay visible afterwards.
    ''' </summary>
    Private Sub GraphicsAndTitleBarVisible(ByVal blnState As Boolean)
        'Makes graphics and title bar visible and draws track

        msGraphicsToggle.Visible = True
        msTitleBarToggle.Visible = True
        m_blnTitleBarOn = False
        msTitleBarToggle.PerformClick()
        m_blnGraphicsOn = False
        msGraphicsToggle.PerformClick()
        msGraphicsToggle.Visible = blnState
        msTitleBarToggle.Visible = blnState

    End Sub

    ''' <summary>
    ''' Hides every menu but Cancel, turns graphics and title bar on with their toggles shown, and
    ''' switches to track view, which draws the current track once before the worker starts.
    ''' </summary>
    Private Sub SearchSetup()
        'Setup for a type of search

        MenusOn(False)
        GraphicsAndTitleBarVisible(True)
        msTrackView.PerformClick()
        Me.Cursor = Cursors.AppStarting
        Me.Focus()

    End Sub         'SearchSetup

    Private Sub msSequential_Click(sender As System.Object, e As System.EventArgs) Handles msSequential.Click

        If Not EmptyCell() Then

            SearchSetup()
            ' A sequential search starts from an empty list and zero counts, so its count matches
            ' its end count. A random search keeps earlier results and goes on counting.
            msClearSolutions.PerformClick()

            Me.Text = "Thinking....."
            ' The worker argument picks the search: True runs every order in turn, False draws
            ' random orders until cancelled.
            bgwSeqential.RunWorkerAsync(True)

        End If

    End Sub

    Private Sub msRandom_Click(sender As Object, e As EventArgs) Handles msRandom.Click

        If Not EmptyCell() Then
            SearchSetup()
            bgwSeqential.RunWorkerAsync(False)

        End If

    End Sub

    Private Sub bgwSeqential_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) _
                            Handles bgwSeqential.DoWork     'BackgroundWorker

        ' Any search marks the set as changed, even when it finds nothing.
        m_blnChange = True
        If CBool(e.Argument) Then
            m_strSequenceTotal = "   Count will end at: " & m_dblTotalNoLoops.ToString
            Dim losSet As New List(Of String)      'Original set to be used for sequential search
            ' Each character of the original set becomes one name in the list, so section names
            ' are single characters.
            For Each strLetter As String In m_strOriginalSet
                losSet.Add(strLetter)
            Next
            m_swLoopTime.Restart()
            ' PermList checks each full order as soon as it is formed, so its returned list is not
            ' needed here.
            PermList(losSet, losSet.Count, losSet.Count)    'Starts sequence 
            m_swLoopTime.Stop()
            m_strSequenceTotal = ""
            losSet = Nothing
        Else
            Randomize()
            ' Carries the kept count forward, so the title stays right while results are added to
            ' an earlier list.
            m_dblReducedFoundCount = m_losFoundTracks.Count
            Do
                Dim strOriginal As String = m_strOriginalSet
                Dim losSet As New List(Of String)      'Randomly ordered set for random search
                ' Draws a random order by taking a random character from what is left of the set
                ' each time. Int(Rnd() * n) gives 0 to n - 1, so each remaining position is
                ' equally likely; for "AAB" the first pick is A two times in three.
                For I = 1 To strOriginal.Count
                    Dim intSelection As Integer
                    intSelection = CInt(Int(Rnd() * strOriginal.Count))
                    losSet.Add(strOriginal.ElementAt(intSelection))
                    strOriginal = strOriginal.Remove(intSelection, 1)
                Next
                CheckTrack(losSet)
                losSet = Nothing
            Loop Until bgwSeqential.CancellationPending
        End If

        ' Setting e.Cancel makes RunWorkerCompleted see e.Cancelled.
        If bgwSeqential.CancellationPending Then
            e.Cancel = True
        End If

    End Sub             'bgwSeqential_DoWork

    ''' <summary>
    ''' Runs on the form thread after either search. It restores the menus, hides the toggles with
    ''' both features left on, and writes the final title.
    ''' </summary>
    Private Sub bgwSeqential_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) _
                                                                    Handles bgwSeqential.RunWorkerCompleted            'BackgroundWorker

        If e.Cancelled Then
            Me.Activate()
            MessageBox.Show("Cancelled")
        End If

        MenusOn(True)
        GraphicsAndTitleBarVisible(False)
        Me.WindowState = FormWindowState.Maximized
        Me.Cursor = Cursors.Default
        UpdateTitleBarMethod()

    End Sub             'bgwSeqential_RunWorkerCompleted

    ''' <summary>
    ''' Builds layouts from one order of names by cloning pool sections and choosing turn
    ''' directions. Each layout is placed with TrackCalc, and the ones it accepts go to
    ''' CheckForLoop. Sequential mode tries every direction pattern for the order; otherwise one
    ''' random pattern is tried and the title refreshed.
    ''' </summary>
    Private Sub CheckTrack(ByVal losSet As List(Of String), Optional blnSequential As Boolean = False)
        'Checks track and updates m_losFoundTracks

        If blnSequential Then
            ' 2 ^ n is a Double, so this comparison is made before the loop bound is converted to
            ' Long.
            If (2 ^ m_intCurveCount) - 1 >= Long.MaxValue Then
                MessageBox.Show("Too many possibilities. Use 'Random Search' instead.", "Out of Memory", _
                                                                    MessageBoxButtons.OK, MessageBoxIcon.Warning)
                bgwSeqential.CancelAsync()
                Exit Sub
            End If
            For I As Long = 0 To CLng(2 ^ m_intCurveCount) - 1
                m_dblCounter += 1
                DisplayTime(m_dblCounter, m_dblTotalNoLoops)
                Dim intMask As Long = 1
                m_trkCurrentTrack.Clear()
                For Each strName As String In losSet
                    m_strName = strName
                    Dim clsNewSection As New clsSection
                    ' Find returns the first pool section with the name in m_strName, so m_strName
                    ' has to be set just before. The direction change is applied to clsNewSection, the
                    ' section added to the current track, not to the pool entry.
                    Dim clsPoolSection As clsSection = m_trkAllSections.Find(AddressOf CurrentSection)
                    clsNewSection.CloneSection(clsPoolSection)
                    m_trkCurrentTrack.Add(clsNewSection)
                    If Not clsNewSection.Angle = 0 Then
                        If Not (intMask And I) = 0 Then
                            clsNewSection.Angle = -clsNewSection.Angle
                        End If
                        ' The mask moves on only at curves, so straight sections use no bit.
                        intMask <<= 1
                    End If
                    clsNewSection = Nothing
                    clsPoolSection = Nothing
                    If bgwSeqential.CancellationPending Then
                        Exit For
                    End If
                Next
                If bgwSeqential.CancellationPending Then
                    Exit For
                End If
                ' The layout is tested for a loop only when TrackCalc, with its distance check on,
                ' returns True.
                If TrackCalc(True) Then
                    CheckForLoop(True)
                End If

            Next
        Else
            m_trkCurrentTrack.Clear()
            m_dblCounter += 1
            For Each strName As String In losSet
                m_strName = strName
                Dim clsNewSection As New clsSection
                Dim clsPoolSection As clsSection = m_trkAllSections.Find(AddressOf CurrentSection)
                clsNewSection.CloneSection(clsPoolSection)
                m_trkCurrentTrack.Add(clsNewSection)
                If Not clsNewSection.Angle = 0 Then
                    ' Each curve turns either way with even chance.
                    If CInt(Int(Rnd() * 2)) = 1 Then
                        clsNewSection.Angle = -clsNewSection.Angle
                    End If
                End If
                clsNewSection = Nothing
                clsPoolSection = Nothing
            Next
            If TrackCalc(True) Then
                CheckForLoop()
            End If
            ' The title refreshes after every random layout. Since bgwSeqential is busy,
            ' UpdateTitleBarMethod's throttle limits the actual writes.
            Invoke(m_utDelegate, "")
        End If

    End Sub         'CheckTrack

    ''' <summary>
    ''' Accepts the current track as a loop when two things hold. First, the last section's
    ''' orientation must be a whole number of turns, within 1/360 of a turn (one degree). Second,
    ''' its location must lie within tolerance of the start point in both X and Y. For an
    ''' orientation of 719.5, 719.5 / 360 = 1.99861, which is 0.00139 from 2, so it passes.
    ''' </summary>
    Private Sub CheckForLoop(Optional ByVal blnSequential As Boolean = False)
        'Checks current result for a loop

        Dim decLoop As Decimal = m_trkCurrentTrack.Last.Orientation / 360
        Dim blnFoundLoop As Boolean = False
        If Math.Abs(decLoop - Math.Round(decLoop, 0)) < 0.002777777777777778 Then
            blnFoundLoop = True
        End If
        If Math.Abs(m_decStartX - m_trkCurrentTrack.Last.LocationX) < m_trkCurrentTrack.Tolerance AndAlso _
                        Math.Abs(m_decStartY - m_trkCurrentTrack.Last.LocationY) < m_trkCurrentTrack.Tolerance AndAlso _
                                                                        blnFoundLoop Then
            ' Codes the loop as a name plus a direction digit for each section, which
            ' CreateCurrentTrack reads back. For example, A at +90, C straight and B at -45 give
            ' "A2C0B1".
            Dim strCurrentSolution As String = ""
            For Each clsEachSection As clsSection In m_trkCurrentTrack
                strCurrentSolution &= clsEachSection.Name
                Dim decEachAngle As Decimal = clsEachSection.Angle
                If decEachAngle < 0 Then       'Negative
                    strCurrentSolution &= "1"
                ElseIf decEachAngle > 0 Then
                    strCurrentSolution &= "2"
                Else
                    strCurrentSolution &= "0"
                End If
            Next                'Each clsEachSection constitutes a character in strCurrentSolution
            ' With Always Remove checked, a loop is kept only if neither it nor its pair-reversed
            ' form is already listed.
            If msAlwaysRemove.Checked Then
                m_strCurrentMember = strCurrentSolution
                If IsNothing(m_losFoundTracks.Find(AddressOf Duplicates)) Then
                    m_strCurrentMember = ReverseTrack(strCurrentSolution)
                    If IsNothing(m_losFoundTracks.Find(AddressOf Duplicates)) Then
                        m_losFoundTracks.Add(strCurrentSolution)
                    End If
                End If
            Else
                m_losFoundTracks.Add(strCurrentSolution)
            End If
            ' The total found counts every loop met, kept or not, so it can exceed the length of
            ' the list.
            m_dblReducedFoundCount = m_losFoundTracks.Count
            m_dblTotalFound += 1

        End If

    End Sub                 'CheckForLoop

    ''' <summary>
    ''' Returns the distinct orders of intR names from losSet, recursing on the set minus each name.
    ''' strCheck skips a name already tried at this level, so repeated names give each order once:
    ''' for "AAB" the top level tries A, then B, giving AAB, ABA and BAA, which is 3 = 3! / 2!. At
    ''' the top level (intR = intRMax), every finished order goes to CheckTrack at once and the list
    ''' is cleared.
    ''' </summary>
    Private Function PermList(ByVal losSet As List(Of String), ByVal intR As Integer, ByVal intRMax As Integer) As List(Of String)
        'Finds all possibilities for sequence

        Dim losAnswer As List(Of String) = Nothing
        Try
            losAnswer = New List(Of String)
        Catch ex As Exception
            MessageBox.Show("Too many possibilities. Use 'Random Search' instead.", "Out of Memory", _
                                                                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
            bgwSeqential.CancelAsync()
        End Try

        If Not bgwSeqential.CancellationPending Then
            Dim strCheck As String = ""
            For Each strLetter As String In losSet
                If Not strCheck.Contains(strLetter) Then
                    ' At the last level, the single remaining name is the whole order.
                    If intR = 1 Then
                        losAnswer.Add(strLetter)
                    Else
                        Dim losSetI As New List(Of String)(losSet)
                        losSetI.Remove(strLetter)
                        Try
                            For Each strPerm As String In PermList(losSetI, intR - 1, intRMax)
                                strPerm = strLetter & strPerm
                                Try
                                    losAnswer.Add(strPerm)
                                Catch ex As Exception
                                    MessageBox.Show("Too many possibilities. Use 'Random Search' instead.", _
                                                        "Out of Memory", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                    bgwSeqential.CancelAsync()
                                    Exit For
                                End Try
                                ' At the top level the list was cleared after the previous order,
                                ' so index 0 is the order just added. It is split into one-name
                                ' strings for CheckTrack.
                                If intR = intRMax Then
                                    Dim los As New List(Of String)
                                    For I = 0 To losAnswer(0).Count - 1
                                        los.Add(losAnswer(0).ElementAt(I))
                                    Next
                                    CheckTrack(los, True)
                                    los = Nothing
                                    losAnswer.Clear()
                                End If

                                If bgwSeqential.CancellationPending Then
                                    Exit For
                                End If

                            Next
                        Catch ex As Exception
                            MessageBox.Show("Too many possibilities. Use 'Random Search' instead.", _
                                    "Out of Memory", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            bgwSeqential.CancelAsync()
                        End Try
                        losSetI = Nothing
                        If bgwSeqential.CancellationPending Then
                            Exit For
                        End If
                    End If
                End If
                strCheck &= strLetter
            Next
        End If
        Return losAnswer

    End Function

    ''' <summary>
    ''' Estimates the time left from the mean time per layout so far, then moves to a larger unit
    ''' while the figure exceeds the current one's limit. Worked example: 2000 ms after 1000 layouts
    ''' is 0.002 s each; with 2,583,060,480 to go, that is 5,166,119 s, then 86,102 min, 1,435 hr
    ''' and finally 59.8 days. The figure is posted to the title through Invoke because this runs on
    ''' the worker.
    ''' </summary>
    Private Sub DisplayTime(ByVal dblCurrent As Double, ByVal dblEnd As Double, Optional strExtra As String = "")
        'Displays estimated time to complete process.

        Dim decTimePerLoop As Decimal = CDec(m_swLoopTime.ElapsedMilliseconds / dblCurrent) / 1000
        Dim decRemTime As Decimal = CDec(Math.Round(decTimePerLoop * (dblEnd - dblCurrent), 1))
        Dim strTimeType As String = " sec"
        If decRemTime > 60 Then
            decRemTime = Math.Round(decRemTime / 60, 1)
            strTimeType = " min"
            If decRemTime > 60 Then
                decRemTime = Math.Round(decRemTime / 60, 1)
                strTimeType = " hr"
                If decRemTime > 24 Then
                    decRemTime = Math.Round(decRemTime / 24, 1)
                    strTimeType = " days"
                    If decRemTime > 365 Then
                        decRemTime = Math.Round(decRemTime / 365, 1)
                        strTimeType = " years"
                        If decRemTime > 100 Then
                            decRemTime = Math.Round(decRemTime / 100, 1)
                            strTimeType = " centuries"
                            If decRemTime > 1000 Then
                                decRemTime = Math.Round(decRemTime / 1000, 1)
                                strTimeType = " millenia"
                            End If
                        End If
                    End If
                End If
            End If
        End If
        Invoke(m_utDelegate, "   Time left = " & decRemTime.ToString & strTimeType & strExtra)

    End Sub             'DisplayTime

    ''' <summary>
    ''' Predicate for Find on a track. It compares against m_strName, which the caller sets just
    ''' before, so Find returns the first section with that name.
    ''' </summary>
    Private Function CurrentSection(ByVal sEachSection As clsSection) As Boolean

        Return sEachSection.Name = m_strName

    End Function            'CurrentSection

    ''' <summary>
    ''' Writes the set as lines of text: loops found, width, tolerance, track and centre-line
    ''' colours as ARGB, the row count, five values per row, the layout count, the solution count
    ''' and each solution. When lanes exist, their count, the auto-calc state and two values per
    ''' lane follow. msOpen_Click reads the lines back in this order.
    ''' </summary>
    Private Sub msSaveAs_Click(sender As Object, e As System.EventArgs) Handles msSaveAs.Click

        If Not Directory.Exists(System.AppDomain.CurrentDomain.BaseDirectory & "Saved Files\") Then
            Directory.CreateDirectory(System.AppDomain.CurrentDomain.BaseDirectory & "Saved Files\")
        End If
        With sfdSave
            .InitialDirectory = System.AppDomain.CurrentDomain.BaseDirectory & "Saved Files\"
            .FileName = m_strCurrentFile
        End With

        If sfdSave.ShowDialog = Windows.Forms.DialogResult.OK Then

            Dim swSave As New StreamWriter(sfdSave.FileName)

            swSave.WriteLine(m_dblTotalFound)                       'Line 1
            swSave.WriteLine(m_decWidth)                            'Line 2
            swSave.WriteLine(m_decTolerance)                        'Line 3
            ' A pen made from the brush supplies its colour, which is written as an ARGB integer.
            Dim penColor As New Pen(m_sdbTrackColor)                'Line 4
            swSave.WriteLine(penColor.Color.ToArgb)                 'Track color
            penColor.Dispose()
            penColor = Nothing
            swSave.WriteLine(m_sdcCenterLineColor.ToArgb)           'Line 5

            'Line 6 dgv rowcount
            swSave.WriteLine(m_cdgTrackData.RowCount - 1)
            For Each row As DataGridViewRow In m_cdgTrackData.Rows
                If Not row.IsNewRow Then                            'Section name, number, angle, radius, length for each row
                    For Each eachCell As DataGridViewCell In row.Cells
                        ' EditedFormattedValue writes each cell as shown, including "NA" for an
                        ' unused radius or length.
                        swSave.WriteLine(eachCell.EditedFormattedValue)     'Entries entered into dgv are saved
                    Next
                End If
            Next

            swSave.WriteLine(m_dblCounter)
            swSave.WriteLine(m_losFoundTracks.Count)                'List of saved tracks
            For Each strFoundTrack As String In m_losFoundTracks
                swSave.WriteLine(strFoundTrack)
            Next
            If m_cdgLaneCalc.RowCount > 1 Then
                swSave.WriteLine(m_cdgLaneCalc.RowCount - 1)
                swSave.WriteLine(CInt(gtmLaneCalc.msAutoCalc.CheckState))
                For Each row As DataGridViewRow In m_cdgLaneCalc.Rows
                    If Not row.IsNewRow Then
                        swSave.WriteLine(row.Cells(0).EditedFormattedValue)
                        swSave.WriteLine(row.Cells(1).EditedFormattedValue)
                    End If
                Next

            End If

            ' Only the name after the last backslash is kept, for the title and the prompts.
            m_strCurrentFile = sfdSave.FileName.Substring(sfdSave.FileName.LastIndexOf("\") + 1)
            swSave.Close()
            swSave.Dispose()
            swSave = Nothing
            m_blnChange = False
            UpdateTitleBarMethod()
        End If

    End Sub         'msSaveAs_Click

    Private Sub msOpen_Click(sender As System.Object, e As System.EventArgs) Handles msOpen.Click   'Open a previously saved file

        msGridView.PerformClick()
        ' Cancel keeps the set. Otherwise it is saved or given up, so New does not ask again.
        If Not SaveChanges() Then Exit Sub
        ' Clearing the flag lets msNew_Click, clicked next, find nothing to save and simply clear
        ' the set.
        m_blnChange = False
        msNew.PerformClick()

        If Not Directory.Exists(System.AppDomain.CurrentDomain.BaseDirectory & "Saved Files\") Then
            MessageBox.Show("No saved files found", "Error")
            With ofdOpen
                .InitialDirectory = System.AppDomain.CurrentDomain.BaseDirectory
            End With

        Else
            With ofdOpen
                .InitialDirectory = System.AppDomain.CurrentDomain.BaseDirectory _
                                        & "Saved Files\"
            End With
        End If

        ofdOpen.FileName = ""

        If ofdOpen.ShowDialog = Windows.Forms.DialogResult.OK Then

            InitializeTrackDataGrid()

            Dim dblTotalNoLoops As Double
            Dim intCount As Integer = 0
            m_strCurrentFile = ofdOpen.FileName.Substring(ofdOpen.FileName.LastIndexOf("\") + 1)
            Dim srRead As New StreamReader(ofdOpen.FileName)
            ' Counts lines up to and including the first non-numeric one, which is the first
            ' section name. In a file written by msSaveAs_Click, six numbers come before it, so
            ' the count ends at 7.
            Do
                intCount += 1
            Loop While IsNumeric(srRead.ReadLine)

            'Reading a line of a file and assigning it to a variable
            srRead.Close()
            srRead.Dispose()
            srRead = Nothing


            srRead = New StreamReader(ofdOpen.FileName)
            ' The loops-found value is read only in that case; otherwise reading starts at the
            ' width.
            If intCount = 7 Then
                dblTotalNoLoops = srRead.ReadLine
            End If
            m_decWidth = srRead.ReadLine
            m_decMinWidth = m_decWidth / 6
            m_decTolerance = srRead.ReadLine
            ' A tolerance outside the range from one sixth of the width to the full width is
            ' replaced by the default, one sixth rounded to two places.
            If m_decTolerance > m_decWidth Or m_decTolerance < m_decMinWidth Then
                m_decTolerance = Math.Round(m_decMinWidth, 2)
            End If
            m_sdbTrackColor = New SolidBrush(Color.FromArgb(CInt(srRead.ReadLine)))
            m_sdcCenterLineColor = Color.FromArgb(CInt(srRead.ReadLine))
            Dim intNumberOfRows As Integer = srRead.ReadLine
            If intNumberOfRows > 0 Then
                m_cdgTrackData.Rows.Add(intNumberOfRows)
                For I = 0 To intNumberOfRows - 1                'Increment by one for every row number
                    ' Each cell goes through CellEndEdit as if typed, which tidies its value and
                    ' sets whether Radius is read-only. Passing msOpen as the sender keeps
                    ' CellEndEdit from rebuilding the pool for every cell.
                    For Each cell As DataGridViewCell In m_cdgTrackData.Rows(I).Cells

                        cell.Value() = srRead.ReadLine
                        m_cdgTrackData.CurrentCell = cell
                        m_cdgTrackData_CellEndEdit(msOpen, Nothing)

                    Next            'Every row value is defined when dgv has preset rows.
                Next            '----Read a line for each datagridview cell row number
                ' Solutions are read only after all cells are loaded, because each CellEndEdit
                ' call clears the solutions; read earlier, they would be lost.
                m_dblCounter = srRead.ReadLine
                Dim dblFoundTracks As Double = srRead.ReadLine
                If dblFoundTracks > 0 Then
                    For k = 0 To dblFoundTracks - 1
                        m_losFoundTracks.Add(srRead.ReadLine)
                    Next            ' .Add beginning of every row
                End If
            End If
            Dim intLaneCount As Integer
            ' A missing or unreadable lane count leaves zero, so files without lanes still load.
            Try
                intLaneCount = CInt(srRead.ReadLine)
            Catch ex As Exception

            End Try
            If intLaneCount > 0 Then
                gtmLaneCalc.msAutoCalc.CheckState = CType(CInt(srRead.ReadLine), CheckState)
                m_cdgLaneCalc.Rows.Add(intLaneCount)
                For I = 0 To intLaneCount - 1
                    m_cdgLaneCalc.Rows(I).Cells(0).Value = srRead.ReadLine
                    m_cdgLaneCalc.Rows(I).Cells(1).Value = srRead.ReadLine
                Next
            End If
            srRead.Close()
            srRead.Dispose()
            srRead = Nothing

            m_dblTotalFound = dblTotalNoLoops
            m_dblReducedFoundCount = m_losFoundTracks.Count
            ' The pool is rebuilt once, after the grid is full.
            CreateListOfSections()

            SetToleranceComboBox()
            UpdateTitleBarMethod()
        End If

    End Sub         'msOpen_Click

    Private Sub msNew_Click(sender As System.Object, e As System.EventArgs) Handles msNew.Click        'Create a new file

        ' If the user cancels saving, the set stays, but the view still switches to the grid.
        If SaveChanges() Then
            msClearSolutions.PerformClick()
            InitializeTrackDataGrid()
            InitializeLaneCalcDataGrid()
            msEdit.Enabled = False
            msTools.Enabled = False
            msWindow.Enabled = False
        End If

        msGridView.PerformClick()
        UpdateTitleBarMethod()

    End Sub         'msNew_Click

    Private Sub msSample_Click(sender As System.Object, e As System.EventArgs) Handles msSample.Click        'Open a sample track.

        If SaveChanges() Then
            msGridView.PerformClick()
            msClearSolutions.PerformClick()
            InitializeTrackDataGrid()

            ' Five rows of name, number, angle, radius and length. The curve lengths are radius x
            ' angle in radians, 9 x 1.5708 = 14.137 and 12 x 0.7854 = 9.425, and the straights
            ' show NA for radius.
            Dim strSample(4)() As String
            strSample(0) = {"A", "6", "90", "9", "14.137"}
            strSample(1) = {"B", "4", "45", "12", "9.425"}
            strSample(2) = {"C", "3", "0", "NA", "15"}
            strSample(3) = {"F", "1", "0", "NA", "9"}
            strSample(4) = {"G", "1", "0", "NA", "6"}

            m_cdgTrackData.Rows.Add(5)

            For I = 0 To 4
                For Each cell As DataGridViewCell In m_cdgTrackData.Rows(I).Cells

                    cell.Value() = strSample(I)(cell.ColumnIndex)
                    m_cdgTrackData.CurrentCell = cell
                    ' Same per-cell handling as msOpen_Click, with msSample as the sender so the
                    ' pool is built once afterwards.
                    m_cdgTrackData_CellEndEdit(msSample, Nothing)

                Next            'Every row value is defined when dgv has preset rows.
            Next            '----Read a line for each datagridview cell row number
            CreateListOfSections()
            SetToleranceComboBox()
            UpdateTitleBarMethod()
        End If

    End Sub         'msSample_Click

    Private Sub msExit_Click(sender As System.Object, e As System.EventArgs) _
                                                            Handles msExit.Click    'Close application

        Me.Close()

    End Sub         'msExit_Click

    Private Sub msZoomIn_Click(sender As System.Object, e As System.EventArgs) Handles msZoomIn.Click

        ZoomTrack(1 / m_decRatio)

    End Sub

    Private Sub msZoomOut_Click(sender As System.Object, e As System.EventArgs) Handles msZoomOut.Click

        ZoomTrack(m_decRatio)

    End Sub

    ''' <summary>
    ''' Resizes the start section, the pool and the current track by the same factor, with
    ''' m_decMinWidth as the floor, then redraws through msTrackView. All three must change together
    ''' because new layouts are cloned from the pool.
    ''' </summary>
    Private Sub ZoomTrack(ByVal decFactor As Decimal)
        'Resizes sections

        m_csStartSection.ResizeSection(decFactor, m_decMinWidth)
        m_trkAllSections.ResizeTrack(decFactor, m_decMinWidth)
        m_trkCurrentTrack.ResizeTrack(decFactor, m_decMinWidth)
        msTrackView.PerformClick()

    End Sub         'ZoomTrack

    Private Sub GTM_Resize(sender As Object, e As System.EventArgs) Handles MyBase.Resize

        ' Minimizing during a worker run forces both flags on and then toggles them off, so no
        ' drawing or title work is done while minimized. A Normal window state is turned back into
        ' Maximized.
        If Me.WindowState = FormWindowState.Minimized AndAlso _
                (bgwSeqential.IsBusy OrElse bgwEquivalent.IsBusy OrElse bgwUnfair.IsBusy) Then
            m_blnGraphicsOn = True
            msGraphicsToggle.PerformClick()
            m_blnTitleBarOn = True
            msTitleBarToggle.PerformClick()
        ElseIf Me.WindowState = FormWindowState.Normal Then
            Me.WindowState = FormWindowState.Maximized
        End If

    End Sub         'GTM_Resize

    Protected Overrides Sub WndProc(ByRef m As Message)  'Preventing sizing using border.
        ' The listed message and WParam combinations are kept from MyBase.WndProc, so they have no
        ' effect, and the title shows a notice instead.
        If m.Msg = 164 OrElse m.Msg = 163 OrElse _
                (m.Msg = 161 AndAlso m.WParam.ToInt32() = 2) OrElse _
                (m.Msg = 274 AndAlso m.WParam.ToInt32() = 61456) Then
            'Dont sizing the form
            Me.Text = "This program should run either 'Maximized' or 'Minimized', but should not be resized otherwise"
        Else
            ' For message 512 with a WParam other than 2 and no worker running, the title is
            ' refreshed. With a computed search size it shows the counts; otherwise it shows the
            ' program name.
            If m.Msg = 512 AndAlso Not m.WParam.ToInt32() = 2 AndAlso Not bgwEquivalent.IsBusy AndAlso _
                    Not bgwSeqential.IsBusy AndAlso Not bgwUnfair.IsBusy Then
                If m_dblTotalNoLoops > 0 Then
                    UpdateTitleBarMethod()
                Else
                    Me.Text = "Graphic Track Maker"
                End If
            End If

            MyBase.WndProc(m)
        End If
    End Sub         'WndProc

    ''' <summary>
    ''' Records where a drag starts, with Y unscaled to bitmap coordinates; left drags pan and right
    ''' drags zoom.
    ''' </summary>
    Private Sub GTM_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown 'Moving form
        If Not bgwSeqential.IsBusy And Not bgwEquivalent.IsBusy And Not bgwUnfair.IsBusy Then
            If e.Button = Windows.Forms.MouseButtons.Left Then
                Me.Cursor = Cursors.Hand
            ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
                Me.Cursor = Cursors.SizeAll
            End If
            m_intMouseStartX = e.X
            m_intMouseStartY = UnscaleY(e.Y)
        End If


    End Sub

    Private Sub GTM_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove  'Moving form
        If Not bgwSeqential.IsBusy And Not bgwEquivalent.IsBusy And Not bgwUnfair.IsBusy Then
            If Not m_cdgTrackData.Visible Then
                If e.Button = Windows.Forms.MouseButtons.Left Or e.Button = Windows.Forms.MouseButtons.Right Then
                    If e.Button = Windows.Forms.MouseButtons.Left Then
                        ' A left drag moves the start point by the mouse movement, so the whole
                        ' track follows the mouse.
                        m_decStartX += CInt(e.X - m_intMouseStartX)
                        m_decStartY += CInt(UnscaleY(e.Y) - m_intMouseStartY)
                    Else
                        ' A right drag zooms one step per event: moving up zooms in, moving down
                        ' zooms out.
                        If UnscaleY(e.Y) < m_intMouseStartY Then
                            msZoomIn.PerformClick()
                        ElseIf UnscaleY(e.Y) > m_intMouseStartY Then
                            msZoomOut.PerformClick()
                        End If
                    End If
                    ' Redraws with the new start point or size, then stores the mouse position so
                    ' the next event uses only new movement.
                    TrackCalc()
                    m_intMouseStartX = e.X
                    m_intMouseStartY = UnscaleY(e.Y)
                End If
            End If
        End If

    End Sub

    Private Sub GTM_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp

        If bgwSeqential.IsBusy Or bgwEquivalent.IsBusy Or bgwUnfair.IsBusy Then
            Me.Cursor = Cursors.AppStarting
        Else
            Me.Cursor = Cursors.Default
        End If

    End Sub

    ''' <summary>
    ''' Keys act only while the grid is hidden. The Down test for a running bgwEquivalent comes
    ''' before the viewer's Down, so during an example Down resumes the worker instead of moving to
    ''' the next track.
    ''' </summary>
    Private Sub GTM_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        If Not m_cdgTrackData.Visible Then
            If e.KeyCode = Keys.Space And msGraphicsToggle.Visible Then
                msGraphicsToggle.PerformClick()
            ElseIf bgwEquivalent.IsBusy And e.KeyCode = Keys.Down Then
                m_blnPause = False
            ElseIf e.KeyCode = Keys.Enter And msTitleBarToggle.Visible Then
                msTitleBarToggle.PerformClick()
            ElseIf e.KeyCode = Keys.Up And msView.Visible Then
                msPrevious.PerformClick()
            ElseIf e.KeyCode = Keys.Down And msView.Visible Then
                msNext.PerformClick()
            ElseIf e.KeyData = msIdentical.ShortcutKeys And msRemoveTrack.Visible Then
                ' Under Mono the viewing loop's DoEvents passes keys on without running menu shortcuts.
                msIdentical.PerformClick()
            ElseIf e.KeyCode = Keys.Escape Then
                Dim blnAnswer As Boolean
                If bgwSeqential.IsBusy Then
                    blnAnswer = MessageBox.Show("Are you sure you want to cancel " & _
                                "this operation?", "Cancelling Search", MessageBoxButtons.OKCancel, _
                                MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = _
                                Windows.Forms.DialogResult.OK
                    If blnAnswer Then
                        bgwSeqential.CancelAsync()
                    End If
                ElseIf bgwEquivalent.IsBusy Then
                    blnAnswer = MessageBox.Show("Are you sure you want to cancel " & _
                                "this operation?", "Cancelling Search", MessageBoxButtons.OKCancel, _
                                MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = _
                                Windows.Forms.DialogResult.OK
                    If blnAnswer Then
                        bgwEquivalent.CancelAsync()
                    End If
                ElseIf bgwUnfair.IsBusy Then
                    blnAnswer = MessageBox.Show("Are you sure you want to cancel " & _
                                "this operation?", "Cancelling Search", MessageBoxButtons.OKCancel, _
                                MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = _
                                Windows.Forms.DialogResult.OK
                    If blnAnswer Then
                        bgwUnfair.CancelAsync()
                    End If
                End If
                ' Escape ends the viewer loop whether or not a worker was stopped.
                m_blnDoneViewing = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Ending the edit clears the solutions, so the user is asked to save them first. Cancel leaves
    ''' the cell unedited.
    ''' </summary>
    Private Sub m_cdgTrackData_CellBeginEdit(sender As Object, e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles m_cdgTrackData.CellBeginEdit

        If m_losFoundTracks.Count > 0 Then
            e.Cancel = Not SaveChanges()
        End If

    End Sub

    ''' <summary>
    ''' Tidies the edited value, keeps Radius and Length consistent with the angle, and rebuilds the
    ''' pool when the grid is complete. Any edit clears the solutions. For a curve, editing Radius
    ''' or Angle recomputes Length = Radius x angle in radians, and editing Length recomputes Radius
    ''' = Length / angle in radians. Each result is rounded to the digit count at the end of that
    ''' column's format.
    ''' </summary>
    Private Sub m_cdgTrackData_CellEndEdit(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) _
                Handles m_cdgTrackData.CellEndEdit

        m_trkAllSections.TrackComplete = False
        msClearSolutions.PerformClick()
        With m_cdgTrackData
            If Not IsNothing(.CurrentCell.Value) Then

                .Rows.Item(.CurrentCell.RowIndex).Cells.Item("Length").ToolTipText = _
                    "Equals the outer edge length"

                .CurrentCell.Value = AdjustCellValue(.CurrentCell.Value.ToString)

                ' Radius is editable only for a positive angle; a zero or negative angle locks it.
                If CType(.Rows(.CurrentCell.RowIndex).Cells("Angle").Value, Decimal) > 0 Then
                    .Rows.Item(.CurrentCell.RowIndex).Cells.Item("Radius").ReadOnly = False
                    .Rows.Item(.CurrentCell.RowIndex).Cells.Item("Radius").ToolTipText = ""
                Else
                    .Rows.Item(.CurrentCell.RowIndex).Cells.Item("Radius").ReadOnly = True
                    .Rows.Item(.CurrentCell.RowIndex).Cells.Item("Radius").ToolTipText = _
                                "Not Applicable while angle is zero"
                End If

                If .CurrentCell.ColumnIndex = .Columns("Angle").Index _
                            AndAlso CType(.CurrentCell.Value, Decimal) = 0 Then

                    .Rows.Item(.CurrentCell.RowIndex).Cells.Item("Radius").Value = "NA"
                    .Rows.Item(.CurrentCell.RowIndex).Cells.Item("Radius").ReadOnly = True
                    .Rows.Item(.CurrentCell.RowIndex).Cells.Item("Radius").ToolTipText = _
                                "Not Applicable while angle is zero"

                End If

                ' An Angle edit takes this branch, so Length is recomputed from Radius. When the
                ' angle is zero, Radius is NA, so Length stays NA and EmptyCell treats the row as
                ' incomplete until a length is typed.
                If .CurrentCell.ColumnIndex = .Columns("Radius").Index Or _
                                        .CurrentCell.ColumnIndex = .Columns("Angle").Index Then

                    .Rows.Item(.CurrentCell.RowIndex).Cells.Item("Length").Value = "NA"
                    If Not IsNothing(.Rows(.CurrentCell.RowIndex).Cells("Radius").Value) AndAlso _
                            Not .Rows(.CurrentCell.RowIndex).Cells("Radius").Value.ToString = "" AndAlso _
                            Not .Rows(.CurrentCell.RowIndex).Cells("Radius").Value.ToString = "NA" Then
                        If CType(.Rows(.CurrentCell.RowIndex).Cells("Angle").Value, Decimal) > 0 Then
                            ' The rounding digits come from the last character of the column's
                            ' format; with 3, 9 x 1.5708 rounds to 14.137.
                            .Rows.Item(.CurrentCell.RowIndex).Cells.Item("Length").Value = _
                                AdjustCellValue(Math.Round(CType(.Rows.Item(.CurrentCell.RowIndex).Cells.Item("Radius").Value, Decimal) * _
                                (CType(.Rows.Item(.CurrentCell.RowIndex).Cells.Item("Angle").Value, Decimal) * c_decDegToRad), _
                                CInt(Val(.Columns.Item("Length").DefaultCellStyle.Format.ToString.Last))).ToString)
                        End If
                    End If
                ElseIf .CurrentCell.ColumnIndex = .Columns("Length").Index Or .CurrentCell.ColumnIndex = .Columns("Angle").Index Then
                    .Rows.Item(.CurrentCell.RowIndex).Cells.Item("Radius").Value = "NA"
                    If Not IsNothing(.Rows(.CurrentCell.RowIndex).Cells("Length").Value) AndAlso _
                            Not .Rows(.CurrentCell.RowIndex).Cells("Length").Value.ToString = "" Then
                        If CType(.Rows.Item(.CurrentCell.RowIndex).Cells.Item("Angle").Value, Decimal) > 0 Then
                            ' Radius = Length / angle in radians, so 14.137 / 1.5708 gives 9.
                            .Rows(.CurrentCell.RowIndex).Cells.Item("Radius").Value = _
                                AdjustCellValue(Math.Round(CType(.Rows.Item(.CurrentCell.RowIndex).Cells.Item("Length").Value, Decimal) / _
                                (CType(.Rows.Item(.CurrentCell.RowIndex).Cells.Item("Angle").Value, Decimal) * c_decDegToRad), _
                                CInt(Val(.Columns.Item("Radius").DefaultCellStyle.Format.ToString.Last))).ToString)
                        End If
                    End If
                End If
            End If
        End With

        ' When a file or the sample is loading, the caller builds the pool once instead.
        If EmptyCell() OrElse sender.Equals(msOpen) OrElse sender.Equals(msSample) Then
            msEdit.Enabled = False
            msTools.Enabled = False
            msWindow.Enabled = False
        Else
            CreateListOfSections()
        End If

    End Sub

    ''' <summary>
    ''' Normalises a typed value. Trailing zeros after a point go, then a bare trailing point, then
    ''' leading zeros. Zero becomes "0" in Angle but an empty string in the other number columns, so
    ''' a zero Number, Radius or Length counts as missing. Examples: "12.500" gives "12.5", "007"
    ''' gives "7", "0.5" gives ".5", and "0" in Length gives "".
    ''' </summary>
    Private Function AdjustCellValue(ByVal strPreviewCellValue As String) As String
        'Adjust cell value string

        If strPreviewCellValue.Contains(".") Then
            strPreviewCellValue = strPreviewCellValue.TrimEnd("0"c)
            If strPreviewCellValue.Last = "."c Then
                strPreviewCellValue = strPreviewCellValue.TrimEnd("."c)
            End If
        End If

        If Val(strPreviewCellValue) = 0 And Not m_cdgTrackData.CurrentCell.ColumnIndex = m_cdgTrackData.Columns("SectionName").Index Then
            strPreviewCellValue = "0"
        Else
            strPreviewCellValue = strPreviewCellValue.TrimStart("0"c)
        End If
        If Not m_cdgTrackData.CurrentCell.ColumnIndex = m_cdgTrackData.Columns("SectionName").Index And _
        Not m_cdgTrackData.CurrentCell.ColumnIndex = m_cdgTrackData.Columns("Angle").Index And _
        strPreviewCellValue = "0" Then
            strPreviewCellValue = ""
        End If

        Return strPreviewCellValue
    End Function            'AdjustCellValue


    Private Function ContainsPeriod(ByVal strEachChar As String) As Boolean

        Return strEachChar = "."

    End Function

    ''' <summary>
    ''' Returns True when the grid cannot make a track: a row with a blank cell outside Radius, a
    ''' Length of NA, only the new row present, or a single data row whose Number is 1. In that last
    ''' case nothing is left to arrange once the start section is held out.
    ''' </summary>
    Private Function EmptyCell() As Boolean
        'Determines whether there are any cells in dgv that are empty
        EmptyCell = False
        For Each row As DataGridViewRow In m_cdgTrackData.Rows

            If Not row.IsNewRow() Then
                With row
                    For Each cell As DataGridViewCell In .Cells
                        If (IsNothing(cell.Value) OrElse cell.Value.ToString.Trim = "" OrElse _
                            (cell.ColumnIndex = m_cdgTrackData.Columns("Length").Index And cell.Value.ToString = "NA")) _
                            And Not cell.ColumnIndex = m_cdgTrackData.Columns("Radius").Index Then
                            EmptyCell = True
                            ' Exit For leaves only the cell loop; later rows are still scanned,
                            ' but the result stays True.
                            Exit For
                        End If
                    Next

                End With
            ElseIf m_cdgTrackData.RowCount = 1 Then
                EmptyCell = True
            End If
        Next
        If m_cdgTrackData.RowCount = 2 AndAlso _
            Not IsNothing(m_cdgTrackData.Rows(0).Cells("Number").Value) AndAlso _
            Not m_cdgTrackData.Rows(0).Cells("Number").Value.ToString = "" AndAlso _
            CType(m_cdgTrackData.Rows(0).Cells("Number").Value, Decimal) = 1 Then
            EmptyCell = True
        End If

    End Function            'EmptyCell

    Private Sub msGridView_Click(sender As Object, e As System.EventArgs) Handles msGridView.Click      'Allow access to datagridview so values can be entered

        m_cdgTrackData.Visible() = True
        m_cdgTrackData.ReadOnly = False
        m_cdgTrackData.Focus()

    End Sub

    ''' <summary>
    ''' Hides the grid, turns graphics on and draws the current track.
    ''' </summary>
    Private Sub msTrackView_Click(sender As Object, e As System.EventArgs) Handles msTrackView.Click       'Set graphics toggle on and use Calculate track subprogram to calculate track and display graphics

        m_cdgTrackData.Visible() = False
        m_cdgTrackData.ReadOnly = True
        m_blnGraphicsOn = True
        TrackCalc()

    End Sub

    Private Function CurrentSolution(ByVal strEachSolution As String) As Boolean

        Return m_strCurrentTrack = strEachSolution

    End Function            'CurrentSolution

    ''' <summary>
    ''' Removes every copy of the viewed solution, itself included, then lets the viewer redraw at
    ''' the same index, clamped to the shortened list. An emptied list ends the viewer.
    ''' </summary>
    Private Sub msIdentical_Click(sender As System.Object, e As System.EventArgs) Handles msIdentical.Click
        'Deletes identical solutions of current solution

        If msRemoveTrack.Visible Then
            m_blnChange = True

            m_strCurrentTrack = m_losFoundTracks(m_intViewingIndex)
            m_losFoundTracks.RemoveAll(AddressOf CurrentSolution)
            ' An increment of 0 with m_blnViewingOne set False ends the viewer's wait without
            ' moving, so the track now at this index is shown.
            m_intIndexIncrement = 0
            If m_losFoundTracks.Count = 0 Then
                m_intViewingIndex = 0
                m_blnDoneViewing = True
            ElseIf m_intViewingIndex > m_losFoundTracks.Count - 1 Then
                m_intViewingIndex = m_losFoundTracks.Count - 1
            End If
            m_dblReducedFoundCount = m_losFoundTracks.Count
            UpdateTitleBarMethod()
            m_trkCurrentTrack.Clear()
            m_blnViewingOne = False
        End If

    End Sub

    Private Sub msSameEdges_Click(sender As System.Object, e As System.EventArgs) Handles msSameEdges.Click
        'Handles removing current solutions with same edge lengths

        RemoveByEdge(True)
    End Sub

    Private Sub msDifferentEdges_Click(sender As System.Object, e As System.EventArgs) Handles msDifferentEdges.Click
        'Handles removing current solutions without the same edge lengths

        RemoveByEdge(False)
    End Sub

    ''' <summary>
    ''' Compares each found track's left and right edge lengths, rounded to three places, with the
    ''' viewed track's left edge; a match on either side counts as the same. Same removes the
    ''' matches and Different removes the rest. The viewed track matches itself, so Same removes it
    ''' too. After a removal the index stays put, because the next track moves into that slot.
    ''' </summary>
    Private Sub RemoveByEdge(ByVal blnSame As Boolean)
        'Remove by edge length

        m_blnTitleBarOn = True
        m_blnChange = True
        Dim intOriginal As Integer = m_losFoundTracks.Count
        CreateCurrentTrack(m_losFoundTracks(m_intViewingIndex))        'setting track from found tracks
        Dim decOriginalL As Decimal = Math.Round(m_trkCurrentTrack.TrackLaneLength(m_csStartSection), 3)
        Dim intFindIndex As Integer
        ' m_blnDoneViewing is True during the scan so UpdateTitleBarMethod shows progress. It is
        ' set False again afterwards so the viewer goes on.
        m_blnDoneViewing = True
        While intFindIndex < m_losFoundTracks.Count
            CreateCurrentTrack(m_losFoundTracks(intFindIndex))        'setting track from found tracks
            Dim decNewL As Decimal = Math.Round(m_trkCurrentTrack.TrackLaneLength(m_csStartSection), 3)
            Dim decNewR As Decimal = Math.Round(m_trkCurrentTrack.TrackLaneLength(m_csStartSection, m_decWidth), 3)
            If blnSame Then     'remove current track with same edge lengths
                If decOriginalL = decNewL OrElse decOriginalL = decNewR Then
                    m_losFoundTracks.RemoveAt(intFindIndex)
                    m_dblReducedFoundCount = m_losFoundTracks.Count
                Else
                    intFindIndex += 1
                End If
            Else      'remove current track without same edge lengths
                If decOriginalL = decNewL OrElse decOriginalL = decNewR Then
                    intFindIndex += 1
                Else
                    m_losFoundTracks.RemoveAt(intFindIndex)
                    m_dblReducedFoundCount = m_losFoundTracks.Count
                End If
            End If
            ' Progress counts the kept tracks passed plus the tracks removed: with 200 tracks,
            ' index 50 and 30 removed, (50 + 30) x 100 / 200 = 40%.
            UpdateTitleBarMethod("   Percent complete: " & Math.Round((100 * (intFindIndex + intOriginal - m_losFoundTracks.Count)) / intOriginal, 0).ToString & "%")

        End While
        m_blnDoneViewing = False
        m_dblReducedFoundCount = m_losFoundTracks.Count
        m_intIndexIncrement = 0
        If m_losFoundTracks.Count = 0 Then
            m_intViewingIndex = 0
            m_blnDoneViewing = True
        ElseIf m_intViewingIndex > m_losFoundTracks.Count - 1 Then
            m_intViewingIndex = m_losFoundTracks.Count - 1
        End If
        m_dblReducedFoundCount = m_losFoundTracks.Count
        UpdateTitleBarMethod()
        m_trkCurrentTrack.Clear()
        m_blnViewingOne = False

    End Sub

    ''' <summary>
    ''' Writes the viewed solution as lines of directions. The start section comes first with Left;
    ''' then each name is followed by Right for 1, Left for 2, or nothing for 0. With start section
    ''' A, "A2C0B1" gives the lines "A Left", "A Left", "C" and "B Right".
    ''' </summary>
    Private Sub msViewRecipe_Click(sender As Object, e As EventArgs) Handles msViewRecipe.Click
        'Show recipe for current track.

        Recipe.txtRecipe.Text = m_csStartSection.Name & " Left"
        Recipe.txtRecipe.AppendText(Environment.NewLine)
        For Each strE As String In m_losFoundTracks(m_intViewingIndex)
            Select Case strE
                Case "1"
                    Recipe.txtRecipe.AppendText(" Right" & Environment.NewLine)
                Case "2"
                    Recipe.txtRecipe.AppendText(" Left" & Environment.NewLine)
                Case "0"
                    Recipe.txtRecipe.AppendText(Environment.NewLine)
                Case Else
                    Recipe.txtRecipe.AppendText(strE)
            End Select
        Next
        Recipe.Show()
    End Sub             'msViewRecipe_Click

    ''' <summary>
    ''' Shows found tracks one at a time in a loop on the form thread, using DoEvents so Next,
    ''' Previous, removal commands and Escape can run meanwhile. Each pass clamps the index, sets
    ''' the arrows, rebuilds and draws the track, and writes its edge lengths in the title. The loop
    ''' ends when m_blnDoneViewing is True or the list is empty; the form is then cleared and the
    ''' menus restored.
    ''' </summary>
    Private Sub msViewSolutions_Click(sender As System.Object, e As System.EventArgs) Handles msViewSolutions.Click
        'Views currently found solutions

        If m_losFoundTracks.Count > 0 Then
            MenusOn(False)
            msViewRecipe.Visible = True
            msLaneCalc.Visible = True
            msRemoveTrack.Visible = True
            msView.Visible = True
            m_cdgTrackData.Visible = False
            m_intViewingIndex = 0
            m_intIndexIncrement = 0
            m_blnDoneViewing = False
            m_blnTitleBarOn = True
            m_blnGraphicsOn = True

            While Not (m_blnDoneViewing Or m_losFoundTracks.Count = 0)
                Me.Focus()
                If m_losFoundTracks.Count = 1 Then
                    msNext.Enabled = False
                    msPrevious.Enabled = False
                Else
                    msNext.Enabled = True
                    msPrevious.Enabled = True
                End If
                ' Clamping is needed because removals can shorten the list under the index. With
                ' one track, both arrows stay disabled.
                If m_intViewingIndex >= m_losFoundTracks.Count - 1 Then
                    m_intViewingIndex = m_losFoundTracks.Count - 1
                    msNext.Enabled = False
                ElseIf m_intViewingIndex <= 0 Then
                    m_intViewingIndex = 0
                    msPrevious.Enabled = False
                End If
                m_blnViewingOne = True
                CreateCurrentTrack(m_losFoundTracks(m_intViewingIndex))        'setting track from found tracks
                TrackCalc()
                Me.Text = "Viewing number " & (m_intViewingIndex + 1).ToString & _
                            "   Out of " & m_losFoundTracks.Count.ToString & _
                            "   Left edge length = " & _
                            Math.Round(m_trkCurrentTrack.TrackLaneLength(m_csStartSection), 3).ToString & _
                            "   Right edge length = " & _
                            Math.Round(m_trkCurrentTrack.TrackLaneLength(m_csStartSection, m_decWidth), 3).ToString

                ' Waits until a command sets m_blnViewingOne to False or ends viewing.
                Do
                    Application.DoEvents()
                Loop Until Not (m_blnViewingOne AndAlso Not m_blnDoneViewing)
                m_intViewingIndex += m_intIndexIncrement
                m_trkCurrentTrack.Clear()

            End While
            Dim g As Graphics = Me.CreateGraphics()
            g.Clear(SystemColors.Control)
            g.Dispose()
            m_blnViewingOne = False
            MenusOn(True)
            msViewRecipe.Visible = False
            msLaneCalc.Visible = False
            msRemoveTrack.Visible = False
            msView.Visible = False
            UpdateTitleBarMethod()
        End If

    End Sub

    Private Sub msRemoveDuplicates_Click(sender As Object, e As EventArgs) Handles msRemoveDuplicates.Click
        'Removes duplicates

        m_blnTitleBarOn = True
        RemoveDuplicates(False)

    End Sub

    Private Sub msRemoveReverse_Click(sender As Object, e As EventArgs) Handles msRemoveReverse.Click
        'Removes clockwise duplicates (or counter clockwise duplicate additional removing)

        m_blnTitleBarOn = True
        RemoveDuplicates(True)
    End Sub

    ''' <summary>
    ''' Moves solutions to a reviewed list one at a time, each time removing the ones the first
    ''' entry duplicates. Plain mode removes every exact copy of the first entry, itself included,
    ''' so [X, Y, X] gives [X, Y]. Reverse mode removes the first entry and then every copy of its
    ''' pair-reversed form. Exact copies remain in reverse mode unless a track equals its own
    ''' reverse.
    ''' </summary>
    Private Sub RemoveDuplicates(ByVal blnReverse As Boolean)
        'Removes duplicates

        Invoke(m_utDelegate, "   Removing duplicates...")

        m_blnChange = True
        Dim strCurrentSolution As String = ""
        Dim losReviewedList As New List(Of String)
        Do While m_losFoundTracks.Count > 0
            strCurrentSolution = m_losFoundTracks.First
            If blnReverse Then
                m_strCurrentMember = ReverseTrack(strCurrentSolution)
                m_losFoundTracks.Remove(strCurrentSolution)
            Else
                m_strCurrentMember = strCurrentSolution
            End If
            m_losFoundTracks.RemoveAll(AddressOf Duplicates)
            losReviewedList.Add(strCurrentSolution)
        Loop
        m_losFoundTracks.Clear()
        For Each strString As String In losReviewedList
            m_losFoundTracks.Add(strString)
        Next
        losReviewedList = Nothing
        m_dblReducedFoundCount = m_losFoundTracks.Count
        Invoke(m_utDelegate, "")
    End Sub

    ''' <summary>
    ''' Reverses the order of the name-and-direction pairs without changing the digits, so "A2C0B1"
    ''' gives "B1C0A2". The string is read two characters at a time, so every name must be one
    ''' character.
    ''' </summary>
    Private Function ReverseTrack(ByVal strTrack As String) As String
        'Returns a counter clockwise track equivalent

        ReverseTrack = ""
        For I = 0 To strTrack.Length - 1 Step 2
            ReverseTrack = ReverseTrack.Insert(0, strTrack.Substring(I, 2))
        Next

    End Function        'ReverseTrack

    Private Function Duplicates(ByVal strEachTrack As String) As Boolean

        Return m_strCurrentMember = strEachTrack

    End Function

    ''' <summary>
    ''' Starts bgwEquivalent with the menu item as its argument; IsEquivalent uses it to tell Remove
    ''' Similar runs from plain ones. In example mode, the View menu is shown without Previous, so
    ''' Next steps through the pairs.
    ''' </summary>
    Private Sub msRemoveEquivalent_Click(sender As System.Object, e As EventArgs) _
            Handles msRemoveEquivalent.Click

        If m_losFoundTracks.Count > 1 Then
            MenusOn(False)
            m_cdgTrackData.Visible = False
            msTitleBarToggle.Visible = True
            m_blnTitleBarOn = False
            msTitleBarToggle.PerformClick()
            Me.Cursor = Cursors.AppStarting
            Me.Focus()
            If m_blnExample Then
                msView.Visible = True
                msPrevious.Visible = False
            End If
            bgwEquivalent.RunWorkerAsync(sender)
        End If

    End Sub             'Remove Equivalent

    ''' <summary>
    ''' Compares each track with every later one. A later track that is equivalent as is, mirrored,
    ''' reversed, or reversed and mirrored is removed, so the first of each group stays. After a
    ''' removal j stays put, because the next track has moved into its place. In example mode
    ''' nothing is removed and j moves on.
    ''' </summary>
    Private Sub bgwEquivalent_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) _
            Handles bgwEquivalent.DoWork

        m_blnChange = True
        Dim I As Integer
        While I < m_losFoundTracks.Count - 1
            If bgwEquivalent.CancellationPending Then
                Exit While
            End If
            Dim j As Integer = I + 1
            While j < m_losFoundTracks.Count
                If bgwEquivalent.CancellationPending Then
                    Exit While
                End If
                Invoke(m_utDelegate, "   Checking track " & (I + 1).ToString & " against track " & (j + 1).ToString)
                If IsEquivalent(m_losFoundTracks(I), m_losFoundTracks(j), e.Argument) OrElse _
                        IsEquivalent(m_losFoundTracks(I), m_losFoundTracks(j), e.Argument, True) OrElse _
                        IsEquivalent(m_losFoundTracks(I), ReverseTrack(m_losFoundTracks(j)), e.Argument) OrElse _
                        IsEquivalent(m_losFoundTracks(I), ReverseTrack(m_losFoundTracks(j)), e.Argument, True) Then
                    If bgwEquivalent.CancellationPending Then
                        Exit While
                    End If
                    If Not m_blnExample Then
                        m_losFoundTracks.RemoveAt(j)
                        m_dblReducedFoundCount = m_losFoundTracks.Count
                    Else
                        j += 1
                    End If
                Else
                    j += 1
                End If
            End While            '---- Second Loop
            I += 1
        End While            '----First Loop

        If bgwEquivalent.CancellationPending Then
            e.Cancel = True
        End If

    End Sub                         'bgwEquivalent_DoWork

    Private Sub bgwEquivalent_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) _
                    Handles bgwEquivalent.RunWorkerCompleted

        If e.Cancelled Then
            Me.Activate()
            MessageBox.Show("Cancelled")
        End If
        If m_blnExample Then
            msPrevious.Visible = True
            msView.Visible = False
        End If
        MenusOn(True)
        m_blnTitleBarOn = False
        msTitleBarToggle.PerformClick()
        msTitleBarToggle.Visible = False
        m_dblReducedFoundCount = m_losFoundTracks.Count
        Me.Cursor = Cursors.Default
        UpdateTitleBarMethod()

        If m_decSavedTolerance <> 0 Then
            m_decTolerance = m_decSavedTolerance
            CreateListOfSections()
            ' Assigning Nothing to a Decimal gives zero, which the test above reads as no saved
            ' tolerance.
            m_decSavedTolerance = Nothing
        End If
        m_blnExample = False

    End Sub             'bgwEquivalent_RunWorkerCompleted

    ''' <summary>
    ''' Decides whether strTrack2 is the same loop as strTrack1 started at another section. The
    ''' start section, turning positive, is put in front of strTrack2 to make the whole loop, and
    ''' blnFlip mirrors it. Each pass rotates the string by one section, and the rotation's first
    ''' section becomes its start. The two tracks are then sampled at equal distances along their
    ''' lengths.
    ''' </summary>
    Private Function IsEquivalent(ByVal strTrack1 As String, ByVal strTrack2 As String, ByVal sdrSender As Object, Optional ByVal blnFlip As Boolean = False) As Boolean
        'Is a track equivalent to another one prior to it in the list

        strTrack2 = m_csStartSection.Name & "2" & strTrack2     'Starting with starting section rotated clockwise

        If blnFlip Then
            ' Swapping through 3 keeps the two digits from merging into one, so "A2B1" becomes
            ' "A1B2".
            strTrack2 = strTrack2.Replace("1", "3")
            strTrack2 = strTrack2.Replace("2", "1")
            strTrack2 = strTrack2.Replace("3", "2")
        End If

        IsEquivalent = False
        Dim clsSec1 As clsSection
        Dim clsSec2b As clsSection
        Dim trkTrack1 As New clsTrack
        Dim trkTrack2 As New clsTrack
        CreateCurrentTrack(strTrack1)
        trkTrack1.CloneTrack(m_trkCurrentTrack)
        Dim strChar As String = ""
        For I = 0 To strTrack2.Length - 1 Step 2
            If bgwEquivalent.CancellationPending Then
                Exit For
            End If

            ' strTrack2(1) is the direction digit of the rotation's first section, so plain runs
            ' try only rotations that start by turning positive; Remove Similar tries every
            ' rotation.
            If strTrack2(1) = "2" Or sdrSender.Equals(msRemoveSimilar) Then
                trkTrack2.Clear()
                CreateCurrentTrack(strTrack2)
                trkTrack2.CloneTrack(m_trkCurrentTrack)

                Dim clsSec2 As clsSection
                ' The rotation's first name finds the section at the head of the track, which is
                ' removed to serve as that track's start.
                m_strName = strTrack2.First
                clsSec2 = trkTrack2.Find(AddressOf CurrentSection)
                trkTrack2.Remove(clsSec2)

                ' Samples every m_decSmallestSection along the lane at half the width; with a step
                ' of 6 and a length of 100, that is 6, 12 and so on up to 96, 16 points. Every
                ' point must lie within tolerance in X and Y, or this rotation fails.
                For decCurrent As Decimal = m_decSmallestSection To trkTrack2.TrackLaneLength(clsSec2, m_decWidth / 2) Step m_decSmallestSection
                    If bgwEquivalent.CancellationPending Then
                        Exit For
                    End If

                    ' Both tracks are laid out to the same distance from the same start point, and
                    ' the sections returned are compared by location.
                    clsSec1 = trkTrack1.CalculatePartialTrack(m_csStartSection, decCurrent, m_decStartX, m_decStartY)
                    clsSec2b = trkTrack2.CalculatePartialTrack(clsSec2, decCurrent, m_decStartX, m_decStartY)
                    If Math.Abs(clsSec1.LocationX - clsSec2b.LocationX) < m_trkAllSections.Tolerance AndAlso _
                            Math.Abs(clsSec1.LocationY - clsSec2b.LocationY) < m_trkAllSections.Tolerance Then
                        IsEquivalent = True
                    Else
                        IsEquivalent = False
                        Exit For
                    End If

                Next                    'Checks along the whole lane length

                If IsEquivalent Then
                    If m_blnExample Then
                        ShowEquivalentProcess(clsSec2, trkTrack1, trkTrack2)
                    End If
                    Exit For
                End If

                clsSec2 = Nothing
            End If
            ' Moves the first pair to the end, so each pair gets a turn as the first.
            strChar = strTrack2.Substring(0, 2)
            strTrack2 = strTrack2.Remove(0, 2)
            strTrack2 = strTrack2 & strChar
        Next

        clsSec1 = Nothing
        clsSec2b = Nothing
        trkTrack1 = Nothing
        trkTrack2 = Nothing

    End Function                    'IsEquivalent

    Private Sub msRemoveUnfair_Click(sender As Object, e As EventArgs) Handles msRemoveUnfair.Click

        If m_losFoundTracks.Count > 0 Then
            MenusOn(False)
            m_cdgTrackData.Visible = False
            msTitleBarToggle.Visible = True
            m_blnTitleBarOn = False
            msTitleBarToggle.PerformClick()
            Me.Cursor = Cursors.AppStarting
            Me.Focus()
            bgwUnfair.RunWorkerAsync()
        End If

    End Sub

    Private Sub bgwUnfair_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) _
            Handles bgwUnfair.DoWork

        Dim I As Integer
        m_blnChange = True

        Dim intOriginal As Integer = m_losFoundTracks.Count
        While I < m_losFoundTracks.Count
            If bgwUnfair.CancellationPending Then
                Exit While
            End If
            CreateCurrentTrack(m_losFoundTracks(I))
            If Math.Round(m_trkCurrentTrack.TrackLaneLength(m_csStartSection), 3) <> Math.Round(m_trkCurrentTrack.TrackLaneLength(m_csStartSection, m_decWidth), 3) Then
                m_losFoundTracks.RemoveAt(I)
                m_dblReducedFoundCount = m_losFoundTracks.Count
            Else
                I += 1
            End If
            Invoke(m_utDelegate, "   Percent complete: " & Math.Round((100 * (I + intOriginal - m_losFoundTracks.Count)) / intOriginal, 0).ToString & "%")

        End While
        m_dblReducedFoundCount = m_losFoundTracks.Count
        Invoke(m_utDelegate, "")

        If bgwUnfair.CancellationPending Then
            e.Cancel = True
        End If

    End Sub


    Private Sub bgwUnfair_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwUnfair.RunWorkerCompleted

        If e.Cancelled Then
            Me.Activate()
            MessageBox.Show("Cancelled")
        End If
        MenusOn(True)
        m_blnTitleBarOn = False
        msTitleBarToggle.PerformClick()
        msTitleBarToggle.Visible = False
        m_dblReducedFoundCount = m_losFoundTracks.Count
        Me.Cursor = Cursors.Default
        UpdateTitleBarMethod()

    End Sub

    ''' <summary>
    ''' Writes the title only when the title bar is on and no viewer loop is running. The estimate
    ''' of all closed tracks divides the total layouts by 2 x count / found + sections - 1. With
    ''' 2,583,060,480 layouts, count 1000, found 10 and 14 sections, that is 2,583,060,480 / 213,
    ''' about 12,127,044.
    ''' </summary>
    Private Sub UpdateTitleBarMethod(Optional ByVal strExtraInfo As String = "")
        'Updates title bar information

        If m_blnTitleBarOn And m_blnDoneViewing Then
            ' While a search runs, and in the progress of Remove Unfair Tracks and Remove by edge, the title
            ' changes at most ten times a second: each change is work for the window manager, and at one
            ' per layout or track it falls behind, so dialogs and clicks wait.
            If (bgwSeqential.IsBusy Or strExtraInfo.StartsWith("   Percent complete")) And m_swTitleBar.ElapsedMilliseconds < 100 Then Exit Sub
            m_swTitleBar.Restart()
            Dim dblTotalEstimate As Double = Int(m_dblTotalNoLoops / (2 * m_dblCounter / m_dblTotalFound + m_intTotalSections - 1))
            ' With no count either, the divisor is 0 / 0; the estimate is still 0.
            If m_dblTotalFound = 0 Then dblTotalEstimate = 0
            Me.Text = "Count: " & m_dblCounter.ToString & "   Found: " & m_dblReducedFoundCount.ToString & _
                        "   Estimated Total Tracks: " & dblTotalEstimate.ToString & m_strSequenceTotal & strExtraInfo
        End If

    End Sub             'UpdateTitleBarMethod

    ''' <summary>
    ''' A new width must be above zero and below the average section size. A valid change resets the
    ''' tolerance to one sixth of the width, so a width of 6 gives 1. It then rebuilds the pool, so
    ''' curve lengths use the new centre line.
    ''' </summary>
    Private Sub msWidth_Click(sender As Object, e As EventArgs) Handles msWidth.Click
        'Changes track width

        Dim decSave As Decimal = m_decWidth
        Dim strValue As String = InputBox("Enter track width", "Change Width", m_decWidth.ToString)
        If IsNumeric(strValue) Then
            m_decWidth = CType(strValue, Decimal)
            If m_decWidth <= 0 Or m_decWidth >= m_decMaxWidth Then
                MessageBox.Show("Width must be between zero and your average section " & _
                                    "length of " & Math.Round(m_decMaxWidth, 1).ToString)
                m_decWidth = decSave
            ElseIf Not m_decWidth = decSave Then
                m_decMinWidth = m_decWidth / 6
                m_decTolerance = Math.Round(m_decMinWidth, 2)
                Tolerance.Text = m_decTolerance.ToString
                SetToleranceComboBox()
                CreateListOfSections()
                If Not m_cdgTrackData.Visible Then
                    TrackCalc()
                End If
            End If
        End If

    End Sub                             'msWidth_Click

    ''' <summary>
    ''' Sets the tolerance to the width times the slider value over ten, so the slider's range of 10
    ''' to 100 covers one to ten widths; width 3 with value 20 gives 6. The pool is rebuilt because
    ''' IsEquivalent reads the pool's Tolerance. msRemoveEquivalent_Click then runs with
    ''' msRemoveSimilar as the sender, so every rotation is tried.
    ''' </summary>
    Private Sub msRemoveSimilar_Click(sender As Object, e As EventArgs) Handles msRemoveSimilar.Click
        'Removes similar tracks

        gtmRemoveSimilar.tbSetTolerance.SetRange(10, 100)
        gtmRemoveSimilar.tbSetTolerance.TickFrequency = 10
        gtmRemoveSimilar.ShowDialog()
        TrackCalc()
        ' Only a run that starts puts the tolerance back, so only then is it changed.
        If Not gtmRemoveSimilar.m_blnCancel And m_losFoundTracks.Count > 1 Then
            m_decSavedTolerance = m_decTolerance
            m_decTolerance = m_decWidth * gtmRemoveSimilar.tbSetTolerance.Value / 10
            CreateListOfSections()
            msRemoveEquivalent_Click(msRemoveSimilar, Nothing)
        Else
            ' Nor is an example shown, so a later Remove Equivalent removes again.
            m_blnExample = False
        End If

    End Sub             'msRemoveSimilar_Click

    ''' <summary>
    ''' Lists tolerances from one sixth of the width to the full width in tenths of the gap; width 3
    ''' gives eleven entries, 0.5, 0.75 and so on up to 3. The entry equal to the current tolerance
    ''' at two places is selected.
    ''' </summary>
    Private Sub SetToleranceComboBox()
        'Sets tolerance combo box

        Tolerance.Items.Clear()
        For I = m_decMinWidth To m_decWidth Step (m_decWidth - m_decMinWidth) / 10
            Tolerance.Items.Add(Math.Round(I, 2).ToString)
            If Math.Round(I, 2) = Math.Round(m_decTolerance, 2) Then
                Tolerance.SelectedIndex = Tolerance.Items.Count - 1
            End If
        Next

    End Sub

    Private Sub Tolerance_DropDownClosed(sender As Object, e As System.EventArgs) Handles Tolerance.DropDownClosed
        'Change tolerance
        m_decTolerance = CDec(Tolerance.SelectedItem)
        ' The pool is rebuilt so that its Tolerance takes the new value.
        CreateListOfSections()

    End Sub

    Private Sub msTrackColor_Click(sender As Object, e As EventArgs) Handles msTrackColor.Click      'Lets you change track color

        If cdColor.ShowDialog() = Windows.Forms.DialogResult.OK Then
            m_blnChange = True
            m_sdbTrackColor = New SolidBrush(cdColor.Color)
            ' The pool is rebuilt because each section carries its own colour, and new layouts
            ' clone it from there.
            CreateListOfSections()
            If Not m_cdgTrackData.Visible Then
                TrackCalc()
            End If
        End If

    End Sub

    Private Sub msCenterLineColor_Click(sender As Object, e As EventArgs) Handles msCenterLineColor.Click      'Lets you change center line color

        If cdColor.ShowDialog() = Windows.Forms.DialogResult.OK Then
            m_blnChange = True
            m_sdcCenterLineColor = cdColor.Color
            CreateListOfSections()
            If Not m_cdgTrackData.Visible Then
                TrackCalc()
            End If
        End If

    End Sub


    ''' <summary>
    ''' Cancel is shown exactly when the other menus are hidden.
    ''' </summary>
    Private Sub MenusOn(ByVal blnState As Boolean)
        'Toggles menu items on or off.

        msFile.Visible = blnState
        msEdit.Visible = blnState
        msTools.Visible = blnState
        msWindow.Visible = blnState
        msCancel.Visible = Not blnState

    End Sub

    Private Sub msClearSolutions_Click(sender As Object, e As System.EventArgs) Handles msClearSolutions.Click
        'Clears solutions

        m_dblCounter = 0
        ' Zeroing m_dblCounter and m_dblTotalFound also makes the title estimate zero.
        m_losFoundTracks.Clear()
        m_dblReducedFoundCount = 0
        m_dblTotalFound = 0
        UpdateTitleBarMethod()

    End Sub

    Private Sub msGraphicsToggle_Click(sender As Object, e As EventArgs) Handles msGraphicsToggle.Click
        'Toggles graphics status

        m_blnGraphicsOn = Not m_blnGraphicsOn

        If m_blnGraphicsOn Then
            msGraphicsToggle.Text = m_strGraphicsToggle(0)
        Else
            msGraphicsToggle.Text = m_strGraphicsToggle(1)
        End If

    End Sub

    Private Sub msTitleBarToggle_Click(sender As Object, e As EventArgs) Handles msTitleBarToggle.Click
        'Toggles title bar status

        m_blnTitleBarOn = Not m_blnTitleBarOn

        If m_blnTitleBarOn Then
            msTitleBarToggle.Text = m_strTitleBarToggle(0)
        Else
            msTitleBarToggle.Text = m_strTitleBarToggle(1)
        End If

    End Sub

    ''' <summary>
    ''' In example mode, Next releases the pause in ShowEquivalentProcess; otherwise it ends the
    ''' viewer's wait with a step of one.
    ''' </summary>
    Private Sub msNext_Click(sender As Object, e As EventArgs) Handles msNext.Click
        'Shows next particular track if not example and sets it counter to resume threading, if example

        If m_blnExample Then
            m_blnPause = False
        Else
            m_intIndexIncrement = 1
            m_blnViewingOne = False
        End If

    End Sub

    Private Sub msPrevious_Click(sender As Object, e As EventArgs) Handles msPrevious.Click
        'Shows previous track

        m_intIndexIncrement = -1
        m_blnViewingOne = False

    End Sub

    ''' <summary>
    ''' Rebuilds m_trkCurrentTrack from a coded solution. Each name clones the first pool section
    ''' with that name; a 1 makes the last section's angle negative, a 2 makes it positive, and 0 is
    ''' skipped. With the sample set, "A2C0B1" gives A at +90, C straight and B at -45.
    ''' </summary>
    Private Sub CreateCurrentTrack(ByVal strTrack As String)
        'Creates current track from saved section

        m_trkCurrentTrack.Clear()
        For Each strChar As String In strTrack
            If Not strChar = "0" Then
                If Not strChar = "1" AndAlso Not strChar = "2" Then
                    m_strName = strChar
                    Dim clsNewSection As New clsSection
                    Dim clsPoolSection As clsSection = m_trkAllSections.Find(AddressOf CurrentSection)
                    clsNewSection.CloneSection(clsPoolSection)
                    m_trkCurrentTrack.Add(clsNewSection)
                    clsNewSection = Nothing
                    clsPoolSection = Nothing
                ElseIf strChar = "1" Then
                    m_trkCurrentTrack.Last.Angle = -Math.Abs(m_trkCurrentTrack.Last.Angle)
                Else
                    m_trkCurrentTrack.Last.Angle = Math.Abs(m_trkCurrentTrack.Last.Angle)
                End If
            End If
        Next

    End Sub             'CreateCurrentTrack

    Private Sub msFile_Click(sender As Object, e As EventArgs) Handles msFile.Click
        ' Opening a menu first commits any cell being edited, so CellEndEdit runs before the
        ' menu's command.
        m_cdgTrackData.EndEdit()

    End Sub

    Private Sub msEdit_Click(sender As Object, e As EventArgs) Handles msEdit.Click
        m_cdgTrackData.EndEdit()

    End Sub

    Private Sub msTools_Click(sender As Object, e As EventArgs) Handles msTools.Click
        m_cdgTrackData.EndEdit()

    End Sub

    Private Sub msWindow_Click(sender As Object, e As EventArgs) Handles msWindow.Click
        m_cdgTrackData.EndEdit()

    End Sub

    Private Sub msHelp_Click(sender As Object, e As EventArgs) Handles msHelp.Click
        m_cdgTrackData.EndEdit()

    End Sub

    Private Sub msViewHelp_Click(sender As Object, e As EventArgs) Handles msViewHelp.Click
        'Views help file.

        gtmHelp.Show()

    End Sub

    Private Sub msAbout_Click(sender As Object, e As EventArgs) Handles msAbout.Click
        'Shows information box.

        gtmAbout.ShowDialog()
    End Sub

    Private Sub msLaneCalc_Click(sender As Object, e As EventArgs) Handles msLaneCalc.Click
        'Calculates length of path at different lane positions

        If m_cdgLaneCalc.RowCount > 1 Then
            RecalculateLanes()
        End If
        gtmLaneCalc.ShowDialog()

    End Sub

    ''' <summary>
    ''' Tidies the edited value, removes lanes whose two cells are both empty, and recalculates.
    ''' </summary>
    Private Sub m_cdgLaneCalc_CellEndEdit(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles m_cdgLaneCalc.CellEndEdit
        'Looks for LaneCalc cell edit.

        With m_cdgLaneCalc
            If Not IsNothing(.CurrentCell.Value) Then
                .CurrentCell.Value = AdjustLaneCalcCellValue(.CurrentCell.Value.ToString)
            End If

            For Each row As DataGridViewRow In m_cdgLaneCalc.Rows
                If Not (row.IsNewRow OrElse _
                        (Not IsNothing(row.Cells(0).Value) AndAlso Not row.Cells(0).Value.ToString = "") OrElse _
                        (Not IsNothing(row.Cells(1).Value) AndAlso Not row.Cells(1).Value.ToString = "")) Then
                    ' Taken out once the edit has ended: the grid refuses to lose the row in its own
                    ' end of edit, and the rows are still being enumerated.
                    .BeginInvoke(New MethodInvoker(Sub() m_cdgLaneCalc.Rows.Remove(row)))
                End If
            Next

            RecalculateLanes()

        End With

    End Sub

    ''' <summary>
    ''' Works like AdjustCellValue, but zero becomes an empty string here: "2.50" gives "2.5" and
    ''' "0" gives "".
    ''' </summary>
    Private Function AdjustLaneCalcCellValue(ByVal strPreviewCellValue As String) As String
        'Adjust cell value string

        If strPreviewCellValue.Contains(".") Then
            strPreviewCellValue = strPreviewCellValue.TrimEnd("0"c)
            If strPreviewCellValue.Last = "."c Then
                strPreviewCellValue = strPreviewCellValue.TrimEnd("."c)
            End If
        End If
        If Val(strPreviewCellValue) = 0 Then
            strPreviewCellValue = ""
        Else
            strPreviewCellValue = strPreviewCellValue.TrimStart("0"c)
        End If
        Return strPreviewCellValue

    End Function            'AdjustLaneCalcCellValue

    ''' <summary>
    ''' With auto-calc on, lanes are spread evenly; RowCount includes the new row, so 3 lanes on
    ''' width 3 get 3 / 4 = 0.75, 1.5 and 2.25. When every lane has both cells filled and none lies
    ''' beyond the width, lengths are computed. Column 2 gets each lane's length round the current
    ''' track. Column 3 gets the shortest length minus that lane's, zero for the shortest and
    ''' negative for the rest.
    ''' </summary>
    Friend Sub RecalculateLanes()
        'Recalculates any edits.

        Dim intRows As Integer = m_cdgLaneCalc.RowCount
        If intRows > 1 Then
            If gtmLaneCalc.msAutoCalc.Checked Then
                Dim decSmallest As Decimal = m_decWidth / intRows
                Dim decLaneByLane As Decimal = decSmallest
                For Each row As DataGridViewRow In m_cdgLaneCalc.Rows
                    If Not row.IsNewRow Then
                        row.Cells(1).Value = decLaneByLane
                        decLaneByLane += decSmallest
                    End If
                Next
            End If
            Dim blnLength As Boolean = False
            Dim blnWidth As Boolean = False
            For Each row As DataGridViewRow In m_cdgLaneCalc.Rows
                If Not row.IsNewRow Then
                    If IsNothing(row.Cells(0).Value) OrElse row.Cells(0).Value.ToString = "" OrElse _
                            IsNothing(row.Cells(1).Value) OrElse row.Cells(1).Value.ToString = "" Then
                        blnLength = True
                    End If
                    If Not IsNothing(row.Cells(1).Value) AndAlso Not row.Cells(1).Value.ToString = "" AndAlso CType(row.Cells(1).Value, Decimal) > m_decWidth Then
                        blnWidth = True
                    End If
                End If
            Next
            If Not blnLength And Not blnWidth Then
                ' Seeded from the first lane, so the loop can only lower it.
                Dim decSmallest As Decimal = Math.Round(m_trkCurrentTrack.TrackLaneLength(m_csStartSection, CType(m_cdgLaneCalc.Rows(0).Cells(1).Value, Decimal)), 3)
                For Each row As DataGridViewRow In m_cdgLaneCalc.Rows
                    If Not row.IsNewRow Then
                        row.Cells(2).Value = m_trkCurrentTrack.TrackLaneLength(m_csStartSection, CType(row.Cells(1).Value, Decimal))
                        If CType(row.Cells(2).Value, Decimal) < decSmallest Then
                            decSmallest = Math.Round(CType(row.Cells(2).Value, Decimal), 3)
                        End If
                    End If
                Next
                For Each row As DataGridViewRow In m_cdgLaneCalc.Rows
                    If Not row.IsNewRow Then
                        row.Cells(3).Value = decSmallest - Math.Round(CType(row.Cells(2).Value, Decimal), 3)
                    End If
                Next
            ElseIf blnWidth Then
                MessageBox.Show("At least one lane position exceeds the width of the track which is currently " & m_decWidth.ToString)
            End If
        End If

    End Sub

    Private Sub m_cdgLaneCalc_RowsRemoved(sender As Object, e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles m_cdgLaneCalc.RowsRemoved
        'Detect row delete and recalculate widths

        ' Under Mono the grid takes its new row out and puts it back each time the Lane Calculator
        ' opens. While it is out the last lane reads as the new row, so that removal is skipped.
        If e.RowIndex >= m_cdgLaneCalc.RowCount Then Exit Sub
        RecalculateLanes()

    End Sub

    Private Sub m_cdgLaneCalc_UserAddedRow(sender As Object, e As System.Windows.Forms.DataGridViewRowEventArgs) Handles m_cdgLaneCalc.UserAddedRow
        'Under Mono a lane typed into the new row is committed after CellEndEdit, and the next new row is added then.

        RecalculateLanes()

    End Sub

    Private Sub m_cdgTrackData_RowsRemoved(sender As Object, e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles m_cdgTrackData.RowsRemoved

        ' Deleting a row rebuilds the pool when the remaining rows are complete; otherwise the
        ' commands that need a pool are disabled.
        If Not EmptyCell() Then     'This is to reset the values each time a row is deleted from gridview.
            CreateListOfSections()
        Else
            msEdit.Enabled = False
            msTools.Enabled = False
            msWindow.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Runs on bgwEquivalent's thread. It draws the first track, spins until Down or Next clears
    ''' m_blnPause or the worker stops, then draws the second track in green from its own start
    ''' section and waits again. The start section is changed by copying into the existing object
    ''' and is copied back from csStartTemp at the end, so references to that object see the
    ''' original again.
    ''' </summary>
    Private Sub ShowEquivalentProcess(ByVal csTrack2StartSection As clsSection, ByVal trkTrack1 As clsTrack, ByVal trkTrack2 As clsTrack)
        'Shows the process involved in determination of two tracks' equivalency

        m_blnGraphicsOn = True
        m_trkCurrentTrack.Clear()
        m_trkCurrentTrack.CloneTrack(trkTrack1)
        TrackCalc()
        m_blnPause = True
        Do While m_blnPause
            If bgwEquivalent.CancellationPending Or Not bgwEquivalent.IsBusy Then
                m_blnPause = False
            End If
        Loop

        Dim csStartTemp As New clsSection
        csStartTemp.CloneSection(m_csStartSection)
        m_csStartSection.CloneSection(csTrack2StartSection)
        m_trkCurrentTrack.Clear()
        m_trkCurrentTrack.CloneTrack(trkTrack2)
        For Each clsSectionEach As clsSection In m_trkCurrentTrack
            clsSectionEach.TrackColor = Brushes.Green
        Next
        m_csStartSection.TrackColor = Brushes.Green
        TrackCalc()
        m_blnPause = True
        Do While m_blnPause
            If bgwEquivalent.CancellationPending Or Not bgwEquivalent.IsBusy Then
                m_blnPause = False
            End If
        Loop

        m_trkCurrentTrack.Clear()
        m_csStartSection.CloneSection(csStartTemp)
        csStartTemp = Nothing

    End Sub         'ShowEquivalentProcess

    Private Sub msSetAspectRatio_Click(sender As Object, e As EventArgs) Handles msSetAspectRatio.Click
        'Sets aspect ratio between width and height

        SetAspectRatio.ShowDialog()
        ' The bitmap is recreated at the new unscaled height and the start point recentred before
        ' CreateListOfSections recomputes the scale from the new ratio.
        m_bmpDrawingSurface.Dispose()
        m_bmpDrawingSurface = New Bitmap(Me.ClientRectangle.Width, UnscaleY(Me.ClientRectangle.Height), _
                                System.Drawing.Imaging.PixelFormat.Format32bppPArgb)
        m_decStartX = CType(Me.Width / 2, Decimal)
        m_decStartY = CType(UnscaleY(Me.Height) / 2, Decimal)
        CreateListOfSections()
    End Sub

    ''' <summary>
    ''' Multiplies by width / height of the aspect ratio: if the ratio is 4 to 3, 600 becomes 800.
    ''' ScaleY is its inverse, so a bitmap 800 high scaled by 0.75 fills 600.
    ''' </summary>
    Private Function UnscaleY(ByVal intY As Integer) As Integer
        'Unscaling Y value

        Return CType(Math.Round(intY * CSng(SetAspectRatio.m_intWidth / SetAspectRatio.m_intHeight), 0), Integer)

    End Function

    Private Function ScaleY(ByVal intY As Integer) As Single
        'Return scale factor.

        Return intY * CSng(SetAspectRatio.m_intHeight / SetAspectRatio.m_intWidth)

    End Function

    ''' <summary>
    ''' Signature of UpdateTitleBarMethod, so workers can call it through Invoke with the extra
    ''' text.
    ''' </summary>
    Delegate Sub UpdateTitleBar(ByVal strExtraInfo As String)       'Makes updatetitlebar called from titlebar

End Class
