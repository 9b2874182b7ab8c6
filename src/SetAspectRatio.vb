Public Class SetAspectRatio

#Region "DECLARATIONS"
    '-----------------------------------
    'form level variables
    '-----------------------------------
    Friend Shared m_intWidth As Integer = 200
    ''' <summary>
    ''' These are Shared so the calibrated size outlives this form and other forms can read it. Load
    ''' resets both to 200 by 240.
    ''' </summary>
    Friend Shared m_intHeight As Integer = 240
    'bitmap surface for drawing
    Private m_bmpDrawingSurface As Bitmap

#End Region '-----------------------------------------------------------------------------------
#Region "EVENTS"
    Private Sub SetAspectRatio_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        '-----------------------------------
        'setup form
        '-----------------------------------
        Me.MinimizeBox = False
        Me.MaximizeBox = False
        '-----------------------------------
        'setup default values for height and width
        '-----------------------------------
        m_intWidth = 200
        m_intHeight = 240
        tbHorizontal.Value = m_intWidth
        ' The height slider is inverted: height is 350 minus its value, so 50 to 300 maps to 300
        ' to 50, and 110 gives the default 240.
        tbVertical.Value = 350 - m_intHeight
        '-----------------------------------
        'setup drawing surface- bmpDrawingSurface
        '-----------------------------------
        ' The surface is 500 by 300, the largest width and height the sliders allow, so the
        ' rectangle always fits.
        m_bmpDrawingSurface = New Bitmap(500, 300, System.Drawing.Imaging.PixelFormat.Format32bppPArgb)

    End Sub


    Private Sub tbHorizontal_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbHorizontal.ValueChanged
        '-----------------------------------
        'set width m_intWidth equal to horizontal track bar value
        '-----------------------------------
        m_intWidth = tbHorizontal.Value
        ' re-draw control
        Invalidate()

    End Sub


    ''' <summary>
    ''' This must use the same 350 offset as Load, or the height and the slider disagree.
    ''' </summary>
    Private Sub tbVertical_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbVertical.ValueChanged
        '-----------------------------------
        'set height m_intHeight equal to vertical track bar value
        '-----------------------------------
        m_intHeight = 350 - tbVertical.Value
        ' re-draw control
        Invalidate()
    End Sub

    Private Sub miExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miExit.Click
        Me.Close()
    End Sub

    Private Sub SetAspectRatio_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        '----------------------------------
        'setup graphics object from bitmap
        '----------------------------------
        Dim l_grfxTemp As Graphics = Graphics.FromImage(m_bmpDrawingSurface)
        ' Clearing erases the previous rectangle on the reused surface. Sizes are reduced by one
        ' because the outline spans width plus one pixels.
        l_grfxTemp.Clear(SystemColors.Control)

        '-----------------------------------
        'draw rectangle
        '-----------------------------------
        l_grfxTemp.DrawRectangle(System.Drawing.Pens.Black, 0, 0, m_intWidth - 1, m_intHeight - 1)
        l_grfxTemp.Dispose()

        l_grfxTemp = Me.CreateGraphics()
        '-----------------------------------
        'draw bitmap onto form at location 75,75
        '-----------------------------------
        l_grfxTemp.DrawImageUnscaled(m_bmpDrawingSurface, 75, 75)

        l_grfxTemp.Dispose()
        l_grfxTemp = Nothing
    End Sub

    Private Sub SetAspectRatio_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Load makes a new surface each time the form opens.
        m_bmpDrawingSurface.Dispose()
    End Sub

    Private Sub SetAspectRatio_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Invalidate()
    End Sub

    Private Sub SetAspectRatio_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        Invalidate()
    End Sub


#End Region '------------------------------------------------------------------------------
End Class
