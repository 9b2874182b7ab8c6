''' <summary>
''' Tests the lane calculator on the small set's one loop, shown through View Solutions with the
''' width of 3 that NewSet sets. LaneRow reads each row as four numbers: lane, position and two
''' measured values. The expected figures show the third value growing by 2π (6.283) per unit of
''' position. They show the fourth value as the first row's third value minus this row's.
''' </summary>
Public Class LaneCalcTests

    ''' <summary>
    ''' Views the small set's loop and runs actLanes on it, then ends viewing.
    ''' </summary>
    Private Sub WhileViewingTheOval(ByVal actLanes As Action)
        ' Searching with Always Remove Duplicates on leaves the single loop, and the steps run
        ' while that loop is shown.
        SearchSmallSet(True)
        ViewSolutions(actLanes)
    End Sub

    Private Function LaneRow(ByVal intRow As Integer) As String()
        ' Empty cells read as "" and others as decimals to three places, so rows compare as text.
        Return Main.m_cdgLaneCalc.Rows(intRow).Cells.Cast(Of DataGridViewCell).Select(Function(c) If(c.Value Is Nothing, "", CDec(c.Value).ToString("0.000"))).ToArray
    End Function

    <Fact>
    Public Sub AutoCalculateSpreadsTheLanesAndMeasuresThem()
        Dim strLanes()() As String = Nothing
        Run(Sub() WhileViewingTheOval(Sub()
                                          AddLanes({"1", Nothing}, {"2", Nothing})
                                          ' With Auto Calculate on, two lanes across a width of 3
                                          ' are placed at 3 ÷ 3 × 1 = 1 and 3 ÷ 3 × 2 = 2.
                                          Main.RecalculateLanes()
                                          strLanes = {LaneRow(0), LaneRow(1)}
                                      End Sub))
        Assert.Equal({"1.000", "1.000", "73.982", "0.000"}, strLanes(0))
        ' Lane 2 sits one unit further out, so its third value is 73.982 + 6.283 = 80.265 and its
        ' fourth is 73.982 − 80.265 = −6.283.
        Assert.Equal({"2.000", "2.000", "80.265", "-6.283"}, strLanes(1))
    End Sub

    <Fact>
    Public Sub ALaneBeyondTheWidthIsRefusedWithoutAutoCalculate()
        Dim dlgWidth As Dialog = Nothing
        Dim strLane() As String = Nothing
        Run(Sub() WhileViewingTheOval(Sub()
                                          Forms.gtmLaneCalc.msAutoCalc.Checked = False
                                          Try
                                              ' Position 5 exceeds the width of 3, so with Auto
                                              ' Calculate off the message box is answered and the
                                              ' measured cells stay empty.
                                              AddLanes({"1", "5"})
                                              dlgWidth = Answering("OK", Sub() Main.RecalculateLanes())
                                              strLane = LaneRow(0)
                                          Finally
                                              Forms.gtmLaneCalc.msAutoCalc.Checked = True
                                          End Try
                                      End Sub))
        Assert.Equal("At least one lane position exceeds the width of the track which is currently 3", dlgWidth.Message)
        Assert.Equal({"1.000", "5.000", "", ""}, strLane)
    End Sub

    <Fact>
    Public Sub ALaneTypedIntoTheNewRowIsCalculated()
        Dim strLane() As String = Nothing
        Run(Sub() WhileViewingTheOval(Sub()
                                          Dim cdgLanes As CustomDataGridView = Main.m_cdgLaneCalc
                                          ' The lane calculator is opened by a command that pumps
                                          ' messages until the form closes. The typing therefore
                                          ' runs on a step tick, and the last step closes the
                                          ' form.
                                          Steps(Sub() Main.msLaneCalc.PerformClick(), _
                                                Sub()
                                                    cdgLanes.CurrentCell = cdgLanes.Rows(cdgLanes.NewRowIndex).Cells(0)
                                                    cdgLanes.BeginEdit(True)
                                                    cdgLanes.EditingControl.Text = "1"
                                                    ' Tab commits the new row. As the only lane it is
                                                    ' placed at 3 ÷ 2 = 1.5, which measures 73.982 + 0.5
                                                    ' × 6.283 = 77.124.
                                                    CallPrivate(cdgLanes, "ProcessDialogKey", Keys.Tab)
                                                    strLane = LaneRow(0)
                                                End Sub, _
                                                Sub() Forms.gtmLaneCalc.Close())
                                      End Sub))
        Assert.Equal({"1.000", "1.500", "77.124", "0.000"}, strLane)
    End Sub

    <Fact>
    Public Sub ALaneWhoseCellsAreClearedIsRemoved()
        Dim strLanes()() As String = Nothing
        Run(Sub() WhileViewingTheOval(Sub()
                                          Dim cdgLanes As CustomDataGridView = Main.m_cdgLaneCalc
                                          Forms.gtmLaneCalc.msAutoCalc.Checked = False
                                          Try
                                              AddLanes({"1", "1"}, {"2", "2"}, {"3", "2.5"})
                                              Steps(Sub() Main.msLaneCalc.PerformClick(), _
                                                    Sub()
                                                        For Each intColumn As Integer In {0, 1}
                                                            cdgLanes.CurrentCell = cdgLanes.Rows(1).Cells(intColumn)
                                                            cdgLanes.BeginEdit(True)
                                                            ' Both cells of the middle lane are emptied and
                                                            ' committed with Tab, which removes that row.
                                                            cdgLanes.EditingControl.Text = ""
                                                            CallPrivate(cdgLanes, "ProcessDialogKey", Keys.Tab)
                                                        Next
                                                    End Sub, _
                                                    Sub() Forms.gtmLaneCalc.Close())
                                              ' RowCount − 1 leaves out the grid's new row.
                                              strLanes = Enumerable.Range(0, cdgLanes.RowCount - 1).Select(AddressOf LaneRow).ToArray
                                          Finally
                                              Forms.gtmLaneCalc.msAutoCalc.Checked = True
                                          End Try
                                      End Sub))
        Assert.Equal({"1.000", "3.000"}, strLanes.Select(Function(s) s(0)))
        ' Lane 3 at 2.5 lies 1.5 units beyond lane 1, so its fourth value is −1.5 × 6.283 =
        ' −9.425.
        Assert.Equal({"0.000", "-9.425"}, strLanes.Select(Function(s) s(3)))
    End Sub

    <Fact>
    Public Sub OpeningTheLaneCalculatorAgainKeepsTheSpreadAndMeasuresEveryLane()
        Dim strLanes()() As String = Nothing
        Run(Sub() WhileViewingTheOval(Sub()
                                          AddLanes({"1", Nothing}, {"2", Nothing}, {"3", Nothing})
                                          For intOpening As Integer = 1 To 2
                                              Steps(Sub() Main.msLaneCalc.PerformClick(), Sub() Forms.gtmLaneCalc.Close())
                                          Next
                                          strLanes = {LaneRow(0), LaneRow(1), LaneRow(2)}
                                      End Sub))
        ' The three lanes are spread at 3 ÷ 4 = 0.75 apart, and reopening the calculator keeps
        ' 0.75, 1.5 and 2.25.
        Assert.Equal({"0.750", "1.500", "2.250"}, strLanes.Select(Function(s) s(1)))
        Assert.Equal({"72.412", "77.124", "81.836"}, strLanes.Select(Function(s) s(2)))
        Assert.Equal({"0.000", "-4.712", "-9.424"}, strLanes.Select(Function(s) s(3)))
    End Sub

End Class
