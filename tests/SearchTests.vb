''' <summary>
''' Runs sequential and random searches on the small set and checks what ends up in Solutions, the
''' title-bar progress text and the menus shown while a search runs and after it. Each random search
''' is stopped through msCancel and waited on with WaitFor until Busy is false and the File menu is
''' back.
''' </summary>
Public Class SearchTests

    <Fact>
    Public Sub SequentialSearchFinishesAndFindsTheLoop()
        Run(Sub()
                SearchSmallSet(True)
                Assert.Equal({Oval}, Solutions)
                ' A full sequential search on the small set counts 80 and finds one loop, and the
                ' File menu comes back when it ends.
                Assert.StartsWith("Count: 80   Found: 1", Main.Text)
                Assert.True(Main.msFile.Visible)
            End Sub)
    End Sub

    <Fact>
    Public Sub RandomSearchWithGraphicsFindsTheLoopAndCancels()
        Run(Sub()
                NewSet(SmallSet)
                Main.msRandom.PerformClick()
                Assert.True(Main.msGraphicsToggle.Visible)
                Assert.Equal("Graphics Off (Spacebar)", Main.msGraphicsToggle.Text)
                WaitFor(Function() Solutions.Count > 0)
                Dim dlgSure As Dialog = Answering("OK", Sub() Main.msCancel.PerformClick())
                Dim dlgDone As Dialog = Answering("OK", Sub() WaitFor(Function() Not Busy() AndAlso Main.msFile.Visible))
                Assert.Equal("Cancelling Search", dlgSure.Caption)
                Assert.Equal("Cancelled", dlgDone.Message)
                ' A random search may first find the loop from either start point, so either
                ' stored form is accepted.
                Assert.Contains(Solutions.Single, {Oval, OvalFromC})
                Assert.False(Main.msCancel.Visible)
            End Sub)
    End Sub

    <Fact>
    Public Sub ARunningSearchChangesTheTitleAtMostTenTimesASecond()
        Dim intChanges As Integer
        Dim ehCount As EventHandler = Sub() intChanges += 1
        Run(Sub()
                NewSet(SmallSet)
                Main.msRandom.PerformClick()
                ' The handler is attached only after the search has started and is removed before
                ' cancelling. That way only title changes from the running search are counted over
                ' one second, and the upper bound of 11 leaves room for timing at the edges.
                AddHandler Main.TextChanged, ehCount
                Dim swRun As Stopwatch = Stopwatch.StartNew()
                WaitFor(Function() swRun.ElapsedMilliseconds >= 1000)
                RemoveHandler Main.TextChanged, ehCount
                Answering("OK", Sub() Main.msCancel.PerformClick())
                Answering("OK", Sub() WaitFor(Function() Not Busy() AndAlso Main.msFile.Visible))
            End Sub)
        Assert.InRange(intChanges, 1, 11)
    End Sub

    <Fact>
    Public Sub AlwaysRemoveDuplicatesStoresALoopAndItsReverseOnce()
        Run(Sub()
                ' With True the loop and its reverse are kept as one entry. With False, two
                ' entries are stored.
                SearchSmallSet(True)
                Assert.Single(Solutions)
                SearchSmallSet(False)
                Assert.Equal(2, Solutions.Count)
            End Sub)
    End Sub

End Class
