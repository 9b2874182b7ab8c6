''' <summary>
''' Drives the main form's option menus and the tolerance drop-down, then checks the results through
''' private fields read by reflection. Each test starts a fresh set with NewSet(SmallSet) inside
''' Run, and Pool and StartSection read the section pool and start section so the checks see what
''' the form really holds. The checks cover track width and the derived tolerance list, tolerance
''' selection, colours, aspect ratio, zoom, view switching and menu toggles. The aspect-ratio test
''' restores the shared SetAspectRatio fields afterwards so later tests start from the same ratio.
''' </summary>
Public Class OptionsTests

    Private Function Pool() As clsTrack
        Return CType(GetPrivate(Main, "m_trkAllSections"), clsTrack)
    End Function

    Private Function StartSection() As clsSection
        Return CType(GetPrivate(Main, "m_csStartSection"), clsSection)
    End Function

    <Fact>
    Public Sub ChangeTrackWidthSetsTheToleranceOrRefuses()
        Dim dlgZero, dlgWide As Dialog
        Run(Sub()
                NewSet(SmallSet)
                ' Setting width 2.4 gives a tolerance of 0.4, and the drop-down runs from 0.4 up
                ' to the width itself.
                Answering("OK", Sub() Main.msWidth.PerformClick(), Enter("2.4"))
                Assert.Equal(2.4D, CDec(GetPrivate(Main, "m_decWidth")))
                Assert.Equal(0.4D, CDec(GetPrivate(Main, "m_decTolerance")))
                Assert.Equal("0.4", Main.Tolerance.Items(0))
                Assert.Equal("2.4", Main.Tolerance.Items(Main.Tolerance.Items.Count - 1))
                ' Pool sections store their width already scaled, so dividing by ScaleFactor must
                ' bring back the entered 2.4.
                Assert.Equal(2.4D, Pool()(0).Width / Pool()(0).ScaleFactor)
                ' Two nested Answering calls are used because the invalid width raises a second
                ' message box after the input box, and both must be dismissed.
                dlgZero = Answering("OK", Sub() Answering("OK", Sub() Main.msWidth.PerformClick(), Enter("0")))
                dlgWide = Answering("OK", Sub() Answering("OK", Sub() Main.msWidth.PerformClick(), Enter("11")))
                ' Both refused entries leave the width at its earlier value of 2.4. The zero
                ' case's message also shows the upper bound, the average section length of 11, so
                ' 11 itself is refused too.
                Assert.Equal(2.4D, CDec(GetPrivate(Main, "m_decWidth")))
                Assert.Equal("Width must be between zero and your average section length of 11", dlgZero.Message)
                Assert.True(dlgWide.Answered)
            End Sub)
    End Sub

    <Fact>
    Public Sub ChangeToleranceSetsThePoolsTolerance()
        Run(Sub()
                NewSet(SmallSet)
                ' Selecting index 2 alone does nothing; the pool's tolerance changes only when the
                ' OnDropDownClosed handler runs, and index 2 gives a tolerance of 1.
                Main.Tolerance.SelectedIndex = 2
                CallPrivate(Main.Tolerance, "OnDropDownClosed", EventArgs.Empty)
                Assert.Equal(1D, CDec(GetPrivate(Pool(), "m_decTolerance")))
            End Sub)
    End Sub

    <Fact>
    Public Sub ChangeColorsRecoloursEverySection()
        Run(Sub()
                NewSet(SmallSet)
                Answering("OK", Sub() Main.msTrackColor.PerformClick(), Enter(Color.Red))
                Answering("OK", Sub() Main.msCenterLineColor.PerformClick(), Enter(Color.Yellow))
                ' The start section is kept apart from the pool, so it is added here to check that
                ' recolouring reaches it as well.
                For Each secEach As clsSection In Pool().Concat({StartSection()})
                    Assert.Equal(Color.Red.ToArgb, CType(secEach.TrackColor, SolidBrush).Color.ToArgb)
                    Assert.Equal(Color.Yellow.ToArgb, secEach.CenterLineColor.ToArgb)
                Next
            End Sub)
    End Sub

    <Fact>
    Public Sub AspectRatioSlidersChangeTheTrackViewRatio()
        Dim decBefore, decAfter As Decimal
        Dim intUnscaled As Integer
        Run(Sub()
                NewSet(SmallSet)
                decBefore = CDec(GetPrivate(Main, "m_decScaleFactor"))
                Try
                    Steps(Sub() Main.msSetAspectRatio.PerformClick(), _
                          Sub()
                              ' Sliders of 300 horizontal by 200 vertical make the scale factor
                              ' grow by a factor of 2.4 and make UnscaleY(100) return 200.
                              Forms.SetAspectRatio.tbHorizontal.Value = 300
                              Forms.SetAspectRatio.tbVertical.Value = 200
                          End Sub, _
                          Sub() Forms.SetAspectRatio.Close())
                    decAfter = CDec(GetPrivate(Main, "m_decScaleFactor"))
                    intUnscaled = CInt(CallPrivate(Main, "UnscaleY", 100))
                Finally
                    ' The aspect-ratio width and height are shared fields, so they go back to 200
                    ' by 240 even when a step fails, keeping the other tests' scale unchanged.
                    SetAspectRatio.m_intWidth = 200
                    SetAspectRatio.m_intHeight = 240
                End Try
            End Sub)
        Assert.Equal(200, intUnscaled)
        Assert.Equal(2.4D, Math.Round(decAfter / decBefore, 6))
    End Sub

    <Fact>
    Public Sub ZoomScalesEverySection()
        Dim decStart(2), decPool(2), decWidth As Decimal
        Run(Sub()
                NewSet(SmallSet)
                For Each itmZoom As ToolStripMenuItem In {Nothing, Main.msZoomIn, Main.msZoomOut}
                    If itmZoom IsNot Nothing Then itmZoom.PerformClick()
                    ' Step 0 records the state before any zoom, step 1 after zoom in, and step 2
                    ' after zoom out.
                    Dim intStep As Integer = If(itmZoom Is Nothing, 0, If(itmZoom Is Main.msZoomIn, 1, 2))
                    decStart(intStep) = StartSection.ScaleFactor
                    ' Distinct.Single fails unless every pool section has the same scale factor.
                    decPool(intStep) = Pool.Select(Function(s) s.ScaleFactor).Distinct.Single
                Next
                ' Zooming out stops at the last step that keeps the drawn width above width / 6.
                For intStep As Integer = 1 To 60
                    Main.msZoomOut.PerformClick()
                Next
                decWidth = StartSection.Width
            End Sub)
        ' Sixty zoom-out clicks are more than enough to reach the limit, and the start width then
        ' lands between 0.5 and 0.5 / 0.9.
        Assert.InRange(decWidth, 0.5D, 0.5D / 0.9D)
        Assert.Equal(decStart(0), decPool(0))
        ' Zooming in divides the scale factor by 0.9 and zooming out multiplies it by 0.9. The
        ' values are rounded to 10 places because Decimal division can differ in its last digits.
        Assert.Equal(Math.Round(decStart(0) / 0.9D, 10), Math.Round(decStart(1), 10))
        Assert.Equal(Math.Round(decStart(1) * 0.9D, 10), Math.Round(decStart(2), 10))
        Assert.Equal(decStart(2), decPool(2))
    End Sub

    <Fact>
    Public Sub WindowViewsAndTogglesFlip()
        Run(Sub()
                NewSet(SmallSet)
                Main.msTrackView.PerformClick()
                Assert.False(Main.m_cdgTrackData.Visible)
                Main.msGridView.PerformClick()
                Assert.True(Main.m_cdgTrackData.Visible)
                For Each itmToggle As ToolStripMenuItem In {Main.msGraphicsToggle, Main.msTitleBarToggle}
                    Dim strField As String = If(itmToggle Is Main.msGraphicsToggle, "m_blnGraphicsOn", "m_blnTitleBarOn")
                    Dim blnBefore As Boolean = CBool(GetPrivate(Main, strField))
                    Dim strBefore As String = itmToggle.Text
                    itmToggle.PerformClick()
                    Assert.NotEqual(blnBefore, GetPrivate(Main, strField))
                    ' After a click, the item's text names the state the next click would switch
                    ' to, followed by its key hint. A second click must restore both the flag and
                    ' the original text.
                    Assert.EndsWith(If(blnBefore, "On", "Off") & If(itmToggle Is Main.msGraphicsToggle, " (Spacebar)", " (Enter)"), itmToggle.Text)
                    itmToggle.PerformClick()
                    Assert.Equal(strBefore, itmToggle.Text)
                Next
            End Sub)
    End Sub

End Class
