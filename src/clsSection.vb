Imports System.Math

''' <summary>
''' One piece of track. Lengths and widths are stored unscaled and returned multiplied by
''' ScaleFactor. LocationX, LocationY and Orientation hold the start of this section before
''' DrawSection runs, and the start of the next section after it.
''' </summary>
Public Class clsSection

    Private m_strName As String                         'Section name
    Private m_decLocationX As Decimal                   'The X position of the next section
    Private m_decLocationY As Decimal                   'The Y position of the next section
    Private m_decOrientation As Decimal                 'The orientation of the next section (angle direction it's facing)
    Private m_decSectionLength As Decimal               'If the section is not curved, it provides the length of the center line
    Private m_decWidth As Decimal                       'The width of the section
    Private m_decChord As Decimal                       'If the section is curved, the length of the chord joining the points
    Private m_decAngle As Decimal                       'The arc of curvature of the section (negated if curved to the left)
    Private m_decRadius As Decimal                      'The center line radius of the section
    Private m_decScaleFactor As Decimal                 'The scale factor (inches to pixels)
    Private m_blnIsStartSection As Boolean = False      'Is it the start section of the track.
    ''' <summary>
    ''' This is set only as a side effect of reading Orientation: 180 when Angle is negative,
    ''' otherwise 0. Code that uses it must read Orientation first, and read it again after Angle
    ''' changes.
    ''' </summary>
    Private m_intAngleOffSet As Integer                 'If orientation is negative, center line is 180deg out
    Private m_sdbTrackColor As Brush                    'Section color
    Private m_sdcTrackEdge As Color = Color.Black       'Color of section border edge line
    Private m_sdcCenterLineColor As Color = Color.White  'Center line color (white should blend into background)
    Const c_decDegToRad As Decimal = Math.PI / 180   'Degrees to radians conversion factor
    Public Property Name() As String                        'Property: Section name
        Get
            Return m_strName
        End Get
        Set(ByVal strName As String)
            m_strName = strName
        End Set
    End Property

    Public Property ScaleFactor() As Decimal                       'Property: Scale factor pixels to inches
        Get
            Return m_decScaleFactor
        End Get
        Set(ByVal decScaleFactor As Decimal)
            m_decScaleFactor = decScaleFactor
        End Set
    End Property
    Public Property SectionLength() As Decimal                     'Property: Section Length
        Get
            ' The setter takes an unscaled length and the getter returns it scaled. Set 10 with
            ' ScaleFactor 2 and the getter gives 20. Anything copying a length back in must divide
            ' by ScaleFactor.
            Return m_decSectionLength * ScaleFactor
        End Get
        Set(ByVal decSectionLength As Decimal)
            m_decSectionLength = decSectionLength
        End Set
    End Property
    Public ReadOnly Property SectionLaneLength(ByVal decLanePosition As Decimal) As Decimal 'Property: Section Length
        Get
            Dim decTempLength As Decimal
            If Angle = 0 Then
                decTempLength = SectionLength
            Else
                ' The lane radius is the centre radius moved half a width to one side, then moved
                ' back by the scaled lane position; Sign(Angle) picks the side. Example: Radius
                ' 100, Width 20, lane 3, ScaleFactor 2, Angle 90 gives (100 - 10 + 6) x pi/2,
                ' about 150.8. Straight sections ignore the lane.
                decTempLength = Math.Abs((Radius - (Sign(Angle) * Width / 2) + (Sign(Angle) * decLanePosition * ScaleFactor)) * RadAngle)
            End If
            Return decTempLength
        End Get
    End Property

    Public Property LocationX() As Decimal                  'Property: X Coordinate for next section
        Get
            Return m_decLocationX
        End Get
        Set(ByVal decX As Decimal)
            m_decLocationX = decX
        End Set
    End Property

    Public Property LocationY() As Decimal                  'Property: Y Coordinate for next section
        Get
            Return m_decLocationY
        End Get
        Set(ByVal decY As Decimal)
            m_decLocationY = decY
        End Set
    End Property

    Public Property Orientation() As Decimal 'Property: Orientation for next section (the angle the next section starts at)
        Get
            ' Refreshes m_intAngleOffSet on every read, so this getter has a side effect.
            If Me.Angle < 0 Then
                m_intAngleOffSet = 180
            Else
                m_intAngleOffSet = 0
            End If
            Return m_decOrientation
        End Get
        Set(ByVal decOrientation As Decimal)
            m_decOrientation = decOrientation
        End Set
    End Property

    Public Property Angle() As Decimal                     'Property: Angle of this section
        Get
            Return m_decAngle
        End Get
        Set(ByVal decAngle As Decimal)
            m_decAngle = decAngle
        End Set
    End Property

    Public ReadOnly Property RadAngle() As Decimal                  'Property:  Angle of this section
        Get
            Return Angle * c_decDegToRad
        End Get
    End Property

    Public ReadOnly Property RadOrientation() As Decimal 'Property: Orientation for next section (the angle the next section starts at)
        Get
            Return Orientation * c_decDegToRad
        End Get
    End Property

    Public ReadOnly Property Radius() As Decimal                  'Property: Center line radius of this section
        Get
            If Angle = 0 Then
                ' -1 marks a straight section, and Chord tests for exactly this value.
                m_decRadius = -1                                'Negative radius means that a curved section is irrelevant, as it is straight
            Else
                ' Scaled radius from arc length and angle. Length 100 over 90 degrees (pi/2 rad)
                ' gives about 63.66.
                m_decRadius = Math.Abs(SectionLength / (RadAngle))
            End If
            Return m_decRadius
        End Get
    End Property

    Public ReadOnly Property Chord() As Decimal 'Property: Length of the chord of the arc of this section
        Get
            If Radius = -1 Then
                m_decChord = SectionLength
            Else
                ' Chord = 2R sin(angle/2). R 63.66 and 90 degrees give about 90.03, shorter than
                ' the 100 arc.
                m_decChord = Math.Abs(2 * Radius * Math.Sin(RadAngle / 2))
            End If
            Return m_decChord
        End Get
    End Property

    Public Property Width() As Decimal                     'Property: Width of the section
        Get
            ' Scaled like SectionLength; the setter takes the unscaled width.
            Return m_decWidth * ScaleFactor
        End Get
        Set(ByVal decWidth As Decimal)
            m_decWidth = decWidth
        End Set
    End Property

    Public Property TrackColor() As Brush                  'Property: Color of the section
        Get
            Return m_sdbTrackColor
        End Get
        Set(ByVal sdbTrackColor As Brush)
            m_sdbTrackColor = sdbTrackColor
        End Set
    End Property

    Public Property TrackEdge() As Color      'Property: Color of the section border edge
        Get
            Return m_sdcTrackEdge
        End Get
        Set(ByVal sdcTrackEdge As Color)
            m_sdcTrackEdge = sdcTrackEdge
        End Set
    End Property

    Public Property CenterLineColor() As Color        'Property: Color of the section center line (white should blend)
        Get
            Return m_sdcCenterLineColor
        End Get
        Set(ByVal sdcCenterLineColor As Color)
            m_sdcCenterLineColor = sdcCenterLineColor
        End Set
    End Property

    ''' <summary>
    ''' Each call advances LocationX and LocationY, and Orientation for curves, so calling it twice
    ''' on the same section moves it on twice.
    ''' </summary>
    Public Sub DrawSection(ByVal gObj As Graphics, Optional ByVal blnGraphics As Boolean = True)
        'This method draws the next section and updates the location,orientaion of the next section.
        '[in]gObj                   Graphics object(screen)
        '[in]blnGraphics            Boolean parameter, default True (False --> Does not draw the section, but updates variables)
        'Called by TrackMaker
        'Define local variables
        Dim pntStartPoint As System.Drawing.Point 'Start point
        Dim pntEndPoint As System.Drawing.Point 'End point
        ' Starts as the end point of a straight section facing 0 degrees, SectionLength along +X.
        ' The straight branch rotates it.
        Dim decNextLocationX As Decimal = LocationX + SectionLength 'Next X Location
        Dim decNextLocationY As Decimal = LocationY 'Next Y Location
        ' Orientation is read here before m_intAngleOffSet is added, so its getter refreshes the
        ' offset for the current Angle.
        Dim decCosOrientation As Decimal = Math.Cos((Orientation + m_intAngleOffSet) * c_decDegToRad)  'Stores cos(orientation) value
        Dim decSinOrientation As Decimal = Math.Sin((Orientation + m_intAngleOffSet) * c_decDegToRad)  'Stores sin(orientation) value

        If Me.Angle = 0 Then
            'Straight section
            'Calculate normal components of location once (in a straight section,they remain invariant to orientation(rotation along axis)
            'Hence they are stationed at ( RefX,RefY) = (LocationX,LocationY) before drawing/calculating the normals
            'Rotate coords back to original orientation for drawing
            Dim decPrevNextLocationX As Decimal = decNextLocationX
            ' Rotates by Orientation. The Y term is subtracted because screen Y grows downward.
            ' decPrevNextLocationX keeps the unrotated value because this line overwrites
            ' decNextLocationX. Example: Orientation 90 and length 100 keep X and make Y 100
            ' smaller. CInt rounds each component to a whole pixel.
            decNextLocationX = LocationX + CInt((decPrevNextLocationX - LocationX) * decCosOrientation) + CInt((decNextLocationY - LocationY) * decSinOrientation)
            decNextLocationY = LocationY - CInt((decPrevNextLocationX - LocationX) * decSinOrientation) + CInt((decNextLocationY - LocationY) * decCosOrientation)
            If blnGraphics = True Then
                'Initialize start and end points and offset to create 3D effect as per scale factor
                pntStartPoint.X = LocationX
                pntStartPoint.Y = LocationY
                Dim sdpPen1 As New System.Drawing.Pen(TrackColor, Width)
                Dim sdpPen3 As System.Drawing.Pen
                ' The centre dash is 15% of the width and the edge pen is 120%; Width 20 gives 3
                ' and 24 pixels. Drawing the edge first and the body over it leaves a 10% border
                ' on each side.
                Dim sdpPen2 As New System.Drawing.Pen(CenterLineColor, CDec(Math.Round(0.15 * Width, 0)))
                sdpPen2.DashStyle = Drawing2D.DashStyle.Dash
                sdpPen3 = New System.Drawing.Pen(TrackEdge, CDec(Math.Round(1.2 * Width, 0)))
                pntEndPoint.X = decNextLocationX
                pntEndPoint.Y = decNextLocationY
                ' Pushes both ends 10% of the width outward along the direction of travel, so the
                ' border also closes the ends.
                pntStartPoint.Offset(Math.Round(-0.1 * Width * decCosOrientation, 0), Math.Round(0.1 * Width * decSinOrientation, 0))
                pntEndPoint.Offset(Math.Round(0.1 * Width * decCosOrientation, 0), Math.Round(-0.1 * Width * decSinOrientation, 0))
                'Draw the track edge
                gObj.DrawLine(sdpPen3, pntStartPoint, pntEndPoint)
                'Move start and end points back to the center line
                pntStartPoint.Offset(Math.Round(0.1 * Width * decCosOrientation, 0), Math.Round(-0.1 * Width * decSinOrientation, 0))
                pntEndPoint.Offset(Math.Round(-0.1 * Width * decCosOrientation, 0), Math.Round(0.1 * Width * decSinOrientation, 0))
                'Draw the track and center line
                gObj.DrawLine(sdpPen1, pntStartPoint, pntEndPoint)
                gObj.DrawLine(sdpPen2, pntStartPoint, pntEndPoint)
                sdpPen1.Dispose()
                sdpPen1 = Nothing
                sdpPen2.Dispose()
                sdpPen2 = Nothing
                sdpPen3.Dispose()
                sdpPen3 = Nothing
            End If
            'Update variables corresponding to new point
            LocationX = decNextLocationX
            LocationY = decNextLocationY
        Else 'Curved section
            'Calculate normal components of location once (in a curved section,they change with orientation(rotation along axis)
            'Hence they are stationed at ( RefX,RefY) = (LocationX,LocationY) before drawing/calculating the normals

            If blnGraphics = True Then
                'Initialize start and end points and offset to create 3D effect as per scale factor
                pntStartPoint.X = LocationX
                pntStartPoint.Y = LocationY
                Dim sdpPen1 As System.Drawing.Pen = New Pen(TrackColor, Width)
                Dim sdpPen3 As System.Drawing.Pen
                Dim sdpPen2 As New System.Drawing.Pen(CenterLineColor, CDec(Math.Round(0.15 * Width, 0)))
                sdpPen2.DashStyle = Drawing2D.DashStyle.Dash
                sdpPen3 = New System.Drawing.Pen(TrackEdge, CDec(Math.Round(1.2 * Width, 0)))
                ' Rectangle takes integers, so the radius and diameter become whole pixels here.
                Dim intDiaCurve As Integer = 2 * Radius
                ' Bounding box of the circle centred at (X - R sin, Y - R cos) of the offset
                ' orientation. That centre lies R from the start point, at right angles to the
                ' direction of travel.
                Dim recArc As New System.Drawing.Rectangle(pntStartPoint.X - Radius - (Radius * decSinOrientation), pntStartPoint.Y - (2 * Radius) + (Radius * (1 - decCosOrientation)), intDiaCurve, intDiaCurve)
                'Draw the track, center line
                'Draw the track edge
                Dim decStartDiff As Decimal = 5 * Width / Radius 'Corrects start angle, so that it is well blended
                Dim decSweepDiff As Decimal = 5 * Width / Radius 'Corrects sweep angle, so that it is well blended
                ' GDI+ measures angles clockwise, so Orientation and Angle are negated. 90 -
                ' Orientation is the start point's angle as seen from the circle centre.
                gObj.DrawArc(sdpPen3, recArc, 90 + (decStartDiff * Sign(Angle)) - (Orientation) + m_intAngleOffSet, -Angle - (decSweepDiff * Sign(Angle)))
                'Draw the track
                gObj.DrawArc(sdpPen1, recArc, 90 - (Orientation) + m_intAngleOffSet, -Angle)
                'Draw the center line
                gObj.DrawArc(sdpPen2, recArc, 90 - (Orientation) + m_intAngleOffSet, -Angle)
                sdpPen1.Dispose()
                sdpPen1 = Nothing
                sdpPen2.Dispose()
                sdpPen2 = Nothing
                sdpPen3.Dispose()
                sdpPen3 = Nothing
            End If

            'Update variables corresponding to new point
            If m_intAngleOffSet = 0 Then
                'When angle is zero, it is equivalent to a straight track whose orientation is zero.
                'Rotating the location of the next section by zero, returns orthogonal components of location.
                LocationX = LocationX + (Radius * (Math.Sin(RadAngle + RadOrientation) - Math.Sin(RadOrientation)))
                LocationY = LocationY - (Radius * (Math.Cos(RadOrientation) - Math.Cos(RadAngle + RadOrientation)))
            Else
                'When angle is zero, it is equivalent to a straight track whose orientation is zero.
                'Rotating the location of the next section by zero, returns orthogonal components of location.
                LocationX = LocationX - (Radius * (Math.Sin(RadAngle + RadOrientation) - Math.Sin(RadOrientation)))
                LocationY = LocationY + (Radius * (Math.Cos(RadOrientation) - Math.Cos(RadAngle + RadOrientation)))
            End If
            ' Must come after the location update, which needs the starting orientation. Straight
            ' sections keep their orientation.
            Orientation += Angle
        End If
    End Sub

    Public Sub ResizeSection(ByVal decRatio As Decimal, ByVal decMinWidth As Decimal)
        'This method resizes section
        '[in]decRatio               Scales sections, for example: 1.41, to resize in the ratio 1:1.41,(21* 1.41=29)
        'Called by ResizeTrack
        'Only body size of straight and curved sections are resized.
        If ((Width * decRatio) > decMinWidth) Then
            ' Only ScaleFactor changes, so length and width scale together. If the test fails the
            ' section is left as is, so repeated shrinking stops once it would reach decMinWidth.
            ' Width here already includes ScaleFactor.
            ScaleFactor = ScaleFactor * decRatio
        End If
    End Sub

    Public Sub CloneSection(ByVal secSection As clsSection)
        ' ScaleFactor is copied first. The source's SectionLength and Width come back scaled, and
        ' dividing by the now equal ScaleFactor restores the stored values. A ScaleFactor of zero
        ' throws DivideByZeroException.
        With Me
            .Name = secSection.Name
            .ScaleFactor = secSection.ScaleFactor
            .SectionLength = secSection.SectionLength / ScaleFactor
            .LocationX = secSection.LocationX
            .LocationY = secSection.LocationY
            .Orientation = secSection.Orientation
            .Angle = secSection.Angle
            .Width = secSection.Width / ScaleFactor
            ' Both sections then refer to the same Brush object.
            .TrackColor = secSection.TrackColor
            .CenterLineColor = secSection.CenterLineColor
            .TrackEdge = secSection.TrackEdge
        End With
    End Sub
End Class
