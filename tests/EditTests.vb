''' <summary>
''' Exercises the Edit menu's commands on the running program, each inside Run so that it executes
''' on the UI thread. A case either loads the small set and plants solutions with SetSolutions, or
''' finds them with SearchSmallSet. It then clicks a menu item and reads Solutions or private fields
''' back. Commands done by background workers are followed by WaitFor on Busy, which pumps messages
''' until their completions have run, and results are copied out so that they are asserted after Run
''' returns.
''' </summary>
Public Class EditTests

    <Fact>
    Public Sub RemoveDuplicatesKeepsTheFirstOfEach()
        Dim strPlain() As String = Nothing
        Dim strReverse() As String = Nothing
        Run(Sub()
                NewSet(SmallSet)
                ' Only identical text counts as a duplicate. A2C0 and C0A1 each appear twice and
                ' lose their second copy, while A1C0 stays, which leaves A2C0, C0A1 and A1C0 in
                ' first-seen order.
                SetSolutions("A2C0", "C0A1", "A2C0", "A1C0", "C0A1")
                Main.msRemoveDuplicates.PerformClick()
                strPlain = Solutions.ToArray
                ' C0A1A2 is A2A1C0 with its pieces in reverse order, so it goes, while A1C0A2 is
                ' kept.
                SetSolutions("A2A1C0", "C0A1A2", "A1C0A2")
                Main.msRemoveReverse.PerformClick()
                strReverse = Solutions.ToArray
            End Sub)
        Assert.Equal({"A2C0", "C0A1", "A1C0"}, strPlain)
        Assert.Equal({"A2A1C0", "A1C0A2"}, strReverse)
    End Sub

    <Fact>
    Public Sub RemoveUnfairKeepsTracksWithEqualEdges()
        Run(Sub()
                NewSet(SmallSet)
                SetSolutions(ViewTests.ThreeLefts, ViewTests.Fair, ViewTests.OneLeft)
                Main.msRemoveUnfair.PerformClick()
                WaitFor(Function() Not Busy())
                Assert.Equal({ViewTests.Fair}, Solutions)
            End Sub)
    End Sub

    <Fact>
    Public Sub RemoveUnfairOnManyTracksChangesTheTitleAtMostTenTimesASecond()
        Dim intChanges As Integer
        Dim ehCount As EventHandler = Sub() intChanges += 1
        Dim swRun As Stopwatch = Nothing
        Run(Sub()
                NewSet(SmallSet)
                ' 2500 copies of the pair give 5000 tracks, and the 2500 Fair ones should remain.
                SetSolutions(Enumerable.Repeat({ViewTests.ThreeLefts, ViewTests.Fair}, 2500).SelectMany(Function(strPair) strPair).ToArray)
                AddHandler Main.TextChanged, ehCount
                swRun = Stopwatch.StartNew()
                Main.msRemoveUnfair.PerformClick()
                ' The wait ends only once the File menu is visible as well as the workers idle, so
                ' the timed span covers both.
                WaitFor(Function() Not Busy() AndAlso Main.msFile.Visible)
                swRun.Stop()
                RemoveHandler Main.TextChanged, ehCount
                Assert.Equal(2500, Solutions.Count)
            End Sub)
        ' The bound allows ten title changes per elapsed second plus four, so a run of 1.5 s may
        ' change the title between 1 and 19 times.
        Assert.InRange(intChanges, 1, 4 + 10 * swRun.Elapsed.TotalSeconds)
    End Sub

    <Fact>
    Public Sub RemoveSomewhatSimilarTracks()
        Dim intClosed, intExamples, intShown, intDone As Integer
        Dim decTolerance As Decimal
        Run(Sub()
                SearchSmallSet(False)
                ' Closing the dialog without a button is expected to leave both solutions, which
                ' intClosed records.
                Answering(Nothing, Sub() Main.msRemoveSimilar.PerformClick())
                WaitFor(Function() Not Busy())
                intClosed = Solutions.Count

                Answering("Show Examples", Sub() Main.msRemoveSimilar.PerformClick())
                ' Each pause (m_blnPause set) is counted and answered with Down, so the examples
                ' advance until the worker ends.
                WaitFor(Function()
                            If CBool(GetPrivate(Main, "m_blnPause")) Then
                                intShown += 1
                                Press(Keys.Down)
                            End If
                            Return Not Busy()
                        End Function)
                intExamples = Solutions.Count

                ' Do it with the trackbar at 10 is expected to leave one solution, with
                ' m_decTolerance still at the 0.5 that NewSet set.
                Answering("Do it", Sub() Main.msRemoveSimilar.PerformClick(), Sub(frm) CType(frm, gtmRemoveSimilar).tbSetTolerance.Value = 10)
                WaitFor(Function() Not Busy())
                intDone = Solutions.Count
                decTolerance = CDec(GetPrivate(Main, "m_decTolerance"))

                ' A closed dialog leaves a tolerance chosen later in place after Remove Equivalent.
                SetSolutions(Oval, OvalFromC)
                Answering(Nothing, Sub() Main.msRemoveSimilar.PerformClick())
                Main.Tolerance.SelectedIndex = 2
                ' OnDropDownClosed follows SelectedIndex so that the form handles the choice as if
                ' the list had been closed by hand; index 2 ends as a tolerance of 1.
                CallPrivate(Main.Tolerance, "OnDropDownClosed", EventArgs.Empty)
                Main.msRemoveEquivalent.PerformClick()
                WaitFor(Function() Not Busy())
                Assert.Equal(1D, CDec(GetPrivate(Main, "m_decTolerance")))
                ' With one track left nothing runs, and the tolerance stays.
                Answering("Do it", Sub() Main.msRemoveSimilar.PerformClick(), Sub(frm) CType(frm, gtmRemoveSimilar).tbSetTolerance.Value = 20)
                Assert.Equal(1D, CDec(GetPrivate(Main, "m_decTolerance")))
                ' Nor after Show Examples, so a later Remove Equivalent still removes.
                Answering("Show Examples", Sub() Main.msRemoveSimilar.PerformClick())
                ' Solutions are planted again after the examples, so Remove Equivalent has the two
                ' starts of the one loop to merge.
                SetSolutions(Oval, OvalFromC)
                Main.msRemoveEquivalent.PerformClick()
                WaitFor(Function()
                            If CBool(GetPrivate(Main, "m_blnPause")) Then Press(Keys.Down)
                            Return Not Busy()
                        End Function)
                Assert.Single(Solutions)
            End Sub)
        Assert.Equal(2, intClosed)
        Assert.Equal(2, intExamples)
        Assert.True(intShown >= 2, intShown.ToString)
        Assert.Equal(1, intDone)
        Assert.Equal(0.5D, decTolerance)
    End Sub

    <Fact>
    Public Sub ClearSolutionsEmptiesTheListAndCounts()
        Run(Sub()
                SearchSmallSet(True)
                Main.msClearSolutions.PerformClick()
                Assert.Empty(Solutions)
                Assert.Equal(0.0, GetPrivate(Main, "m_dblCounter"))
                Assert.Equal(0.0, GetPrivate(Main, "m_dblReducedFoundCount"))
            End Sub)
    End Sub

End Class
