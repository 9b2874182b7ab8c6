''' <summary>
''' Views preset solution lists and checks paging, the recipe text and removal while viewing.
''' SetSolutions loads known layouts so the results do not depend on a search. ViewSolutions runs
''' each given action in turn while the viewer is open.
''' </summary>
Public Class ViewTests

    ' Small-set layouts after the start section (a left curve): three lefts and a right, one left
    ' and three rights (its right edge is the first one's left edge), and two of each (fair).
    Friend Const ThreeLefts As String = "A2A2A1C0C0"
    Friend Const OneLeft As String = "A1A1A1C0C0"
    Friend Const Fair As String = "A1A2A1C0C0"

    <Fact>
    Public Sub NextAndPreviousPageThroughAndStopAtTheEnds()
        Dim strSeen As New List(Of String)
        Dim blnMenusBack As Boolean
        ' Wraps a step so the title is recorded before the step runs, which gives one title per
        ' viewed position.
        Dim fnSeenThen As Func(Of Action, Action) = Function(actNext) Sub()
                                                                      strSeen.Add(Main.Text)
                                                                      actNext()
                                                                  End Sub
        Run(Sub()
                NewSet(SmallSet)
                SetSolutions(ThreeLefts, OneLeft, Fair)
                ' The positions go 1, 2, 3 and then stay at 3 when Down is pressed on the last
                ' solution. They go back through 2 and 1 and then stay at 1 when Up is pressed on
                ' the first.
                ViewSolutions(fnSeenThen(Sub() Main.msNext.PerformClick()), fnSeenThen(Sub() Press(Keys.Down)), _
                              fnSeenThen(Sub() Press(Keys.Down)), fnSeenThen(Sub() Main.msPrevious.PerformClick()), _
                              fnSeenThen(Sub() Press(Keys.Up)), fnSeenThen(Sub() Press(Keys.Up)), fnSeenThen(Sub() Return))
                ' Once viewing ends, the File menu must be shown again and the View menu hidden.
                blnMenusBack = Main.msFile.Visible AndAlso Not Main.msView.Visible
            End Sub)
        Assert.Matches("^Viewing number 1   Out of 3   Left edge length = [\d.]+   Right edge length = [\d.]+$", strSeen(0))
        ' Index 15 is the first digit after "Viewing number ", so this reads the position while it
        ' stays below 10.
        Assert.Equal({"2", "3", "3", "2", "1", "1"}, strSeen.Skip(1).Select(Function(s) s.Substring(15, 1)))
        Assert.True(blnMenusBack)
    End Sub

    <Fact>
    Public Sub RecipeListsThePiecesInOrder()
        Dim strRecipe As String = ""
        Run(Sub()
                NewSet(SmallSet)
                SetSolutions(Oval)
                ViewSolutions(Sub()
                                  Main.msViewRecipe.PerformClick()
                                  strRecipe = Forms.Recipe.txtRecipe.Text
                                  Forms.Recipe.Close()
                              End Sub)
            End Sub)
        ' Each curve piece is listed with its direction and each straight by name only. The final
        ' newline leaves a trailing empty entry after the split.
        Assert.Equal({"A Left", "A Left", "C", "A Left", "A Left", "C", ""}, strRecipe.Split({Environment.NewLine}, StringSplitOptions.None))
    End Sub

    <Fact>
    Public Sub RemoveWhileViewing()
        Dim losLeft As New Dictionary(Of String, List(Of String))
        Run(Sub()
                NewSet(SmallSet)
                For Each itmRemove As ToolStripMenuItem In {Main.msIdentical, Main.msSameEdges, Main.msDifferentEdges}
                    ' The list is reset for each removal item, and the first solution, ThreeLefts,
                    ' is the one being viewed.
                    SetSolutions(ThreeLefts, ThreeLefts, OneLeft, Fair)
                    ViewSolutions(Sub() itmRemove.PerformClick())
                    losLeft(itmRemove.Name) = New List(Of String)(Solutions)
                Next
            End Sub)
        ' msIdentical removes both copies of the viewed layout. msSameEdges also removes OneLeft,
        ' whose edges match it in swapped order. msDifferentEdges removes only Fair.
        Assert.Equal({OneLeft, Fair}, losLeft("msIdentical"))
        Assert.Equal({Fair}, losLeft("msSameEdges"))
        Assert.Equal({ThreeLefts, ThreeLefts, OneLeft}, losLeft("msDifferentEdges"))
    End Sub

    <Fact>
    Public Sub CtrlDRemovesTheViewedTrack()
        Run(Sub()
                NewSet(SmallSet)
                SetSolutions(ThreeLefts, OneLeft)
                ' Ctrl+D removes the solution being viewed, which is the first one here.
                ViewSolutions(Sub() Press(Keys.Control Or Keys.D))
            End Sub)
        Assert.Equal({OneLeft}, Solutions)
    End Sub

End Class
