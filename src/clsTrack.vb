Imports System.Math

''' <summary>
''' The methods here take the start section as a separate argument. TrackChordLength and ResizeTrack
''' cover only the sections in this list.
''' </summary>
Public Class clsTrack
    Inherits List(Of clsSection)

    Private m_blnTrackComplete As Boolean = False           ' Is a track complete, or a partial track
    Private m_decTolerance As Decimal                       ' The tolerance value for a track to be complete
    Const c_decRadToDeg As Decimal = 180 / Math.PI      'Radians to degrees conversion factor
    ''Track
    ''List of sections

    Public Property Tolerance() As Decimal 'Property: Track tolerance,which determines completeness of a track
        Get
            ' Stored unscaled and returned in pixels using the first section's ScaleFactor.
            ' Reading it on an empty list throws.
            Return m_decTolerance * Me(0).ScaleFactor
        End Get
        Set(ByVal decTolerance As Decimal)
            m_decTolerance = decTolerance
        End Set
    End Property

    Public Property TrackComplete() As Boolean ' Boolean Property : Is the track whether showing a complete track, or a partial track
        Get
            Return m_blnTrackComplete
        End Get
        Set(ByVal blnDisplayCompleteTrack As Boolean)
            m_blnTrackComplete = blnDisplayCompleteTrack
        End Set
    End Property

    ''' <summary>
    ''' Works in unscaled lengths, because section lengths are divided by ScaleFactor. Draws
    ''' straight to GTM when blnGraphics is True. Returns the last piece drawn, whose LocationX and
    ''' LocationY hold the end of the partial track.
    ''' </summary>
    Public ReadOnly Property CalculatePartialTrack(ByVal csStartSection As clsSection, ByVal decPartialTrackLength As Decimal, _
                                       ByVal decStartX As Decimal, ByVal decStartY As Decimal, _
                                       Optional ByVal blnGraphics As Boolean = False) As clsSection
        Get
            'This method returns a section, used to show a small part of the next section below a partial track.
            '[in]csStartSection         Start section
            '[in]decPartialTrackLength  The partial length to be drawn
            '[in]decStartX              X Location to start drawing the partial track
            '[in]decStartY              Y Location to start drawing the partial track
            '[out]csPartialSection      A piece of the next section, enabling clean cut of partial track
            'Called by GTM(PaintTrack)
            'Local variables needed to store next x,y and orientation as internal variables overwrite original values
            'at the end of the first section

            Dim csPartialSection As New clsSection
            csPartialSection.CloneSection(csStartSection)
            Dim grfGraphic As Graphics = GTM.CreateGraphics

            With csPartialSection
                .LocationX = decStartX
                .LocationY = decStartY
                ' Orientation 0 starts the partial track facing +X from decStartX, decStartY, as
                ' CalculateTrack does.
                .Orientation = 0
            End With

            'In the first iteration, local variables are set equal to m_csStartSection(class variable)
            Dim decNextX As Decimal = csPartialSection.LocationX
            Dim decNextY As Decimal = csPartialSection.LocationY
            Dim decNextOrientation As Decimal = csPartialSection.Orientation

            'Loop variables
            Dim csCurrentSection As clsSection
            Dim decMaxLength As Decimal 'Total length of the section
            Dim decTotalLength As Decimal
            Dim decResidueLength As Decimal
            'Loop through until the partial track length is covered
            Dim decChordLength As Decimal = csPartialSection.SectionLength / csPartialSection.ScaleFactor
            Dim decLengthPartialSection As Decimal
            If decPartialTrackLength < decChordLength Then
                decLengthPartialSection = decPartialTrackLength
            Else
                decLengthPartialSection = decChordLength
            End If
            With csPartialSection
                If .Angle <> 0 Then
                    ' Angle must be set before SectionLength, because .Radius is still computed
                    ' from the full length, so the piece keeps the section's radius. Example: 100
                    ' long at 90 degrees with ScaleFactor 1 gives R 63.66, and a 50 piece gets 45
                    ' degrees.
                    .Angle = Sign(.Angle) * (decLengthPartialSection / .Radius) * c_decRadToDeg * .ScaleFactor
                End If
                .SectionLength = decLengthPartialSection
                .LocationX = decNextX
                .LocationY = decNextY
                .Orientation = decNextOrientation
                .DrawSection(grfGraphic, blnGraphics)
                decNextX = .LocationX
                decNextY = .LocationY
                decNextOrientation = .Orientation
            End With
            decTotalLength = decChordLength

            For Each csCurrentSection In Me

                'Calculate Lengths
                With csCurrentSection
                    decMaxLength = .SectionLength / .ScaleFactor
                End With
                ' decTotalLength counts whole sections, so the residue is what is left after every
                ' earlier section is fully drawn. At zero or less the loop ends.
                decResidueLength = decPartialTrackLength - decTotalLength
                'Iterates while Residue length, has not covered the partial track
                If decResidueLength > 0 Then
                    'Draws partial track in end section
                    If decResidueLength > decMaxLength Then
                        decLengthPartialSection = decMaxLength
                    Else
                        decLengthPartialSection = decResidueLength
                    End If
                    With csPartialSection
                        .CloneSection(csCurrentSection)
                        If .Angle <> 0 Then
                            .Angle = Sign(.Angle) * (decLengthPartialSection / .Radius) * c_decRadToDeg * .ScaleFactor
                        End If
                        .SectionLength = decLengthPartialSection
                        .LocationX = decNextX
                        .LocationY = decNextY
                        .Orientation = decNextOrientation
                        .DrawSection(grfGraphic, blnGraphics)
                        decNextX = .LocationX
                        decNextY = .LocationY
                        decNextOrientation = .Orientation
                    End With
                    ' Adds the full section length even when only part was drawn, so the next pass
                    ' has no residue and exits.
                    decTotalLength = decTotalLength + decMaxLength
                Else
                    Exit For
                End If
            Next
            grfGraphic.Dispose()
            Return csPartialSection
        End Get
    End Property

    Public ReadOnly Property TrackLaneLength(ByVal csStartSection As clsSection, Optional ByVal decLanePosition As Decimal = 0) As Decimal ' Property: Returns the total length of a track
        Get
            Dim decTrackLength As Decimal
            Dim csCurrentSection As clsSection
            If TrackComplete Then
                ' Unscaled sum over the start section and all listed sections; 0 unless
                ' TrackComplete.
                decTrackLength = csStartSection.SectionLaneLength(decLanePosition) / csStartSection.ScaleFactor
                'Iterates through list of sections adding length of track
                For Each csCurrentSection In Me
                    decTrackLength = decTrackLength + (csCurrentSection.SectionLaneLength(decLanePosition) / csCurrentSection.ScaleFactor)
                Next
            End If
            Return decTrackLength
        End Get
    End Property

    Public ReadOnly Property TrackChordLength() As Decimal ' Property: Returns the total chord length of a track(real length of track)
        Get
            Dim decTrackChordLength As Decimal
            Dim csCurrentSection As clsSection
            If TrackComplete Then
                decTrackChordLength = 0
                'Iterates through list of sections adding length of track
                For Each csCurrentSection In Me
                    ' In scaled pixels, unlike TrackLaneLength, and without the start section; 0
                    ' unless TrackComplete.
                    decTrackChordLength = decTrackChordLength + csCurrentSection.Chord
                Next
            End If
            Return decTrackChordLength
        End Get
    End Property

    ''' <summary>
    ''' Returns True when the list is empty or every section was placed. Returns False when the
    ''' closing check stops early; later sections then keep the positions from an earlier run.
    ''' </summary>
    Public Function CalculateTrack(ByRef bmpDrawingSurface As Bitmap, ByVal csStartSection As clsSection, ByVal decStartX As Decimal, _
                                    ByVal decStartY As Decimal, ByVal blnGraphicsOn As Boolean, _
                                    Optional ByVal blnCheckDistanceToStart As Boolean = False) As Boolean
        'This method draws the track from the start section to other sections in the sequence(ArrayList)
        '[in/out]bmpDrawingSurface  Object on which the sections are drawn on
        '[in]decStartX              Start X Location of the track
        '[in]decStartY              Start Y Location of the track
        '[in]blnCheckDistanceToStart Boolean to check if the last point is at the tolerance of the start point
        Dim blnFullyCreated As Boolean = True
        If Me.Count > 0 Then
            Dim grfGraphic As Graphics
            grfGraphic = Graphics.FromImage(bmpDrawingSurface)
            'Clears image to remove previous drawing
            If blnGraphicsOn = True Then
                ' The bitmap is cleared only when drawing, so a calculation-only pass leaves it
                ' unchanged.
                grfGraphic.Clear(SystemColors.Control)
            End If
            'Local variables needed to store next x,y and orientation as internal variables overwrite original values
            'at the end of the first section
            'In the first iteration, local variables are set equal to csStartSection(class variable)
            With csStartSection
                .LocationX = decStartX
                .LocationY = decStartY
                .Orientation = 0
                .DrawSection(grfGraphic, blnGraphicsOn)
            End With
            Dim decNextX As Decimal = csStartSection.LocationX
            Dim decNextY As Decimal = csStartSection.LocationY
            Dim decNextOrientation As Decimal = csStartSection.Orientation
            'Keeps record of total length of track
            Dim decTotalLength As Decimal = csStartSection.Chord
            'Loop variables
            Dim csCurrentSection As clsSection

            'Loop through until the last section
            For Each csCurrentSection In Me
                ' Chord length still to be placed. With TrackComplete False, TrackChordLength is
                ' 0, so this is 0 on the first pass and below zero after that.
                Dim decMaxLength As Decimal = TrackChordLength + (csStartSection.Chord) - decTotalLength
                Dim decStartDistance As Decimal = Math.Sqrt(((decNextX - decStartX) ^ 2) + ((decNextY - decStartY) ^ 2))

                ' The remaining sections can close at most their total chord length of distance.
                ' Once the distance to the start minus Tolerance exceeds that, the track cannot
                ' close. Example: 200 left, 230 away, Tolerance 20 gives 210 > 200, so it stops.
                ' AndAlso keeps Tolerance unread when the check is off.
                If blnCheckDistanceToStart = True AndAlso _
                    (decStartDistance - Tolerance) > decMaxLength Then
                    blnFullyCreated = False
                    Exit For
                End If
                'Initialize variables
                'Set x,y and orientation of next section
                With csCurrentSection
                    .LocationX = decNextX
                    .LocationY = decNextY
                    .Orientation = decNextOrientation
                    .DrawSection(grfGraphic, blnGraphicsOn)
                    decNextX = .LocationX
                    decNextY = .LocationY
                    decNextOrientation = .Orientation
                    decTotalLength = decTotalLength + .Chord
                End With
            Next
            grfGraphic.Dispose()
        End If
        Return blnFullyCreated
    End Function

    Public Sub ResizeTrack(ByVal decRatio As Decimal, ByVal decMinWidth As Decimal)
        'This method resizes track
        '[in]decRatio               Scales sections, for example: 1.41, to resize in the ratio 1:1.41,(21* 1.41=29)
        Dim csCurrentSection As clsSection
        'Iterates through list of sections to resize each section
        For Each csCurrentSection In Me
            ' Only sections in this list are resized.
            csCurrentSection.ResizeSection(decRatio, decMinWidth)
        Next
    End Sub

    Public Sub CloneTrack(ByVal trkOriginalTrack As clsTrack)
        ' Appends to whatever this list already holds. An empty source changes nothing, including
        ' TrackComplete and Tolerance.
        If trkOriginalTrack.Count > 0 Then
            For Each secOriginalSection As clsSection In trkOriginalTrack
                Dim secCloneSection As New clsSection
                secCloneSection.CloneSection(secOriginalSection)
                Me.Add(secCloneSection)
                secCloneSection = Nothing
            Next
            With Me
                .TrackComplete = trkOriginalTrack.TrackComplete
                ' The source getter returns pixels. Dividing by its first ScaleFactor gives back
                ' the stored value this setter expects.
                .Tolerance = trkOriginalTrack.Tolerance / trkOriginalTrack.Item(0).ScaleFactor
            End With
        End If
    End Sub

    ''' <summary>
    ''' The colours stay on the sections after painting. Each DrawSection starts from the location
    ''' and orientation stored in the section and advances them, so the drawing depends on the state
    ''' the sections were left in.
    ''' </summary>
    Public Sub PaintTrack(ByVal sdbTrackColor As Brush, ByVal sdcCenterLineColor As Color, _
                          ByVal csStartSection As clsSection)
        Dim grfGraphic As Graphics = GTM.CreateGraphics
        With csStartSection
            .TrackColor = sdbTrackColor
            .CenterLineColor = sdcCenterLineColor
            .DrawSection(grfGraphic)
        End With
        For Each csCurrentSection As clsSection In Me
            With csCurrentSection
                .TrackColor = sdbTrackColor
                .CenterLineColor = sdcCenterLineColor
                .DrawSection(grfGraphic)
            End With
        Next
        grfGraphic.Dispose()

    End Sub

End Class
