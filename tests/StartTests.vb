''' <summary>
''' Covers starting a new set, loading the sample track, viewing a found solution, removing
''' equivalent solutions and the About box. It reads the grid, the menus and the title bar of the
''' main form, which must be the same instance as Forms.GTM.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub StartShowsTheTrackGridWithMenusDisabled()
        Run(Sub()
                ' m_blnChange is reset first so the result does not depend on what earlier tests
                ' left in it.
                SetPrivate(Main, "m_blnChange", False)
                Main.msNew.PerformClick()
                Assert.Same(Forms.GTM, Main)
                Assert.True(Main.m_cdgTrackData.Visible)
                Assert.Equal({"SectionName", "Number", "Angle", "Radius", "Length"}, _
                             Main.m_cdgTrackData.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.Name))
                ' Edit, Tools and Window stay disabled until the set has sections.
                Assert.Equal({False, False, False}, {Main.msEdit.Enabled, Main.msTools.Enabled, Main.msWindow.Enabled})
            End Sub)
    End Sub

    <Fact>
    Public Sub SampleTrackFillsFiveRowsAndEnablesMenus()
        Run(Sub()
                SetPrivate(Main, "m_blnChange", False)
                Main.msSample.PerformClick()
                Dim cdgGrid As CustomDataGridView = Main.m_cdgTrackData
                ' Six rows are counted for five sections, so the grid holds one row beyond the
                ' sample data.
                Assert.Equal(6, cdgGrid.RowCount)
                ' The first row's length is the arc of a 90 degree curve of radius 9: 9 × π / 2 ≈
                ' 14.137. The straight section in row 4 shows NA for its radius.
                Assert.Equal({"A", "6", "90", "9", "14.137"}, cdgGrid.Rows(0).Cells.Cast(Of DataGridViewCell).Select(Function(c) CStr(c.Value)))
                Assert.Equal({"G", "1", "0", "NA", "6"}, cdgGrid.Rows(4).Cells.Cast(Of DataGridViewCell).Select(Function(c) CStr(c.Value)))
                Assert.Equal({True, True, True}, {Main.msEdit.Enabled, Main.msTools.Enabled, Main.msWindow.Enabled})
            End Sub)
    End Sub

    <Fact>
    Public Sub ViewedSolutionShowsDifferentLeftAndRightEdges()
        Dim strTitle As String = ""
        Run(Sub()
                SearchSmallSet(True)
                ViewSolutions(Sub() strTitle = Main.Text)
            End Sub)
        ' Both edge lengths are read from the title, and the test requires them to differ for the
        ' viewed loop.
        Dim mtcEdges As Text.RegularExpressions.Match = Text.RegularExpressions.Regex.Match(strTitle, "Left edge length = ([\d.]+)   Right edge length = ([\d.]+)")
        Assert.True(mtcEdges.Success, strTitle)
        Assert.NotEqual(mtcEdges.Groups(1).Value, mtcEdges.Groups(2).Value)
    End Sub

    <Fact>
    Public Sub RemoveEquivalentRemovesTheSameLoopFromAnotherStart()
        Run(Sub()
                SearchSmallSet(False)
                ' Ordering by StartsWith("C") puts the form that starts with C second, since False
                ' sorts before True.
                Assert.Equal({Oval, OvalFromC}, Solutions.OrderBy(Function(s) s.StartsWith("C")))
                Main.msRemoveEquivalent.PerformClick()
                WaitFor(Function() Not Busy())
                Assert.Single(Solutions)
            End Sub)
    End Sub

    <Fact>
    Public Sub AboutShowsTheVersion()
        Dim strShown As String = ""
        Run(Sub()
                Dim dlgAbout As Dialog = Answering("OK", Sub() Main.msAbout.PerformClick(), _
                                                   Sub(frmAbout) strShown = CType(frmAbout, gtmAbout).lblAbout.Text)
                Assert.True(dlgAbout.Answered)
            End Sub)
        ' The label text is copied out inside the answering callback and checked only after Run
        ' has finished.
        Assert.Contains("Graphic Track Maker", strShown)
        Assert.Contains("Version 1.0.0.0", strShown)
    End Sub

End Class
