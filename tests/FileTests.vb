Imports System.IO

Public Class FileTests

    ''' <summary>
    ''' This is the folder the file dialogs are expected to open in, since they are answered with
    ''' bare names while the files are read and deleted here.
    ''' </summary>
    Private ReadOnly m_strSaved As String = AppDomain.CurrentDomain.BaseDirectory & "Saved Files/"

    ''' <summary>
    ''' What a saved file holds, read back from the program.
    ''' </summary>
    Private Function State() As String()
        ' Builds one line per track row, then lines for the counters, width, tolerance, both
        ' colours as ARGB numbers, the solutions, the lanes and the Auto Calculate check, so two
        ' states compare line by line.
        Dim losState As New List(Of String)
        For Each rowEach As DataGridViewRow In Main.m_cdgTrackData.Rows
            losState.Add(String.Join(" ", rowEach.Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value)))
        Next
        For Each strField As String In {"m_dblCounter", "m_dblTotalFound", "m_decWidth", "m_decTolerance"}
            losState.Add(strField & " " & GetPrivate(Main, strField).ToString)
        Next
        losState.Add("track " & CType(GetPrivate(Main, "m_sdbTrackColor"), SolidBrush).Color.ToArgb)
        losState.Add("centre " & CType(GetPrivate(Main, "m_sdcCenterLineColor"), Color).ToArgb)
        losState.Add("solutions " & String.Join(" ", Solutions))
        For Each rowEach As DataGridViewRow In Main.m_cdgLaneCalc.Rows
            ' Only the lane number and position are taken, which are the cells the tests enter.
            losState.Add("lane " & String.Join(" ", rowEach.Cells.Cast(Of DataGridViewCell).Take(2).Select(Function(c) c.Value)))
        Next
        losState.Add("auto " & Forms.gtmLaneCalc.msAutoCalc.Checked)
        Return losState.ToArray
    End Function

    <Fact>
    Public Sub SaveAsThenOpenBringsTheSetBack()
        Dim strBefore() As String = Nothing
        Dim strAfter() As String = Nothing
        Dim strNoLanes() As String = Nothing
        File.Delete(m_strSaved & "roundtrip.gtm")
        Run(Sub()
                ' With the change flag cleared, loading the sample raises no save prompt that
                ' nothing would answer.
                SetPrivate(Main, "m_blnChange", False)
                Main.msSample.PerformClick()
                Answering("OK", Sub() Main.msWidth.PerformClick(), Enter("2.4"))
                Main.Tolerance.SelectedIndex = 3
                CallPrivate(Main.Tolerance, "OnDropDownClosed", EventArgs.Empty)
                Answering("OK", Sub() Main.msTrackColor.PerformClick(), Enter(Color.Red))
                Answering("OK", Sub() Main.msCenterLineColor.PerformClick(), Enter(Color.Blue))
                SetSolutions("A2B1C0A1", "G0F0")
                SetPrivate(Main, "m_dblCounter", 5000.0)
                SetPrivate(Main, "m_dblTotalFound", 3.0)
                ' Auto Calculate is off so that the given positions 0.5 and 2 are kept; the
                ' Finally turns it back on for later tests.
                Forms.gtmLaneCalc.msAutoCalc.Checked = False
                AddLanes({"1", "0.5"}, {"2", "2"})
                Try
                    strBefore = State()
                    Answering("Save", Sub() Main.msSaveAs.PerformClick(), Enter("roundtrip.gtm"))
                    Main.msNew.PerformClick()
                    Answering("Open", Sub() Main.msOpen.PerformClick(), Enter("roundtrip.gtm"))
                    strAfter = State()

                    Dim strLines() As String = File.ReadAllLines(m_strSaved & "roundtrip.gtm")
                    ' A copy without its last six lines, which the test takes to hold the lane
                    ' data, must open with everything else unchanged.
                    File.WriteAllLines(m_strSaved & "nolanes.gtm", strLines.Take(strLines.Length - 6))
                    Answering("Open", Sub() Main.msOpen.PerformClick(), Enter("nolanes.gtm"))
                    strNoLanes = State()
                Finally
                    Forms.gtmLaneCalc.msAutoCalc.Checked = True
                End Try
            End Sub)
        Assert.Contains("m_decWidth 2.4", strBefore)
        Assert.Contains("track " & Color.Red.ToArgb, strBefore)
        Assert.Contains("lane 2 2", strBefore)
        Assert.Equal(strBefore, strAfter)
        Assert.Equal(strBefore.Where(Function(s) Not s.StartsWith("lane ") AndAlso Not s.StartsWith("auto ")), _
                     strNoLanes.Where(Function(s) Not s.StartsWith("lane ") AndAlso Not s.StartsWith("auto ")))
        ' The lane grid then holds only its new row, whose two empty cells join to "lane " plus
        ' one space.
        Assert.Equal({"lane  "}, strNoLanes.Where(Function(s) s.StartsWith("lane ")))
    End Sub

    <Fact>
    Public Sub NewAsksToSaveChangesFirst()
        Dim intRowsKept, intRowsLeft As Integer
        Dim dlgCancel As Dialog = Nothing
        File.Delete(m_strSaved & "sample.gtm")
        Run(Sub()
                SetPrivate(Main, "m_blnChange", False)
                Main.msSample.PerformClick()
                Answering("Save", Sub() Main.msSaveAs.PerformClick(), Enter("sample.gtm"))
                SearchSmallSet(True)
                dlgCancel = Answering("Cancel", Sub() Main.msNew.PerformClick())
                ' Yes and then Cancel in the save dialog, or Cancel before opening a file or editing a
                ' cell, keep the set too.
                Answering("Cancel", Sub() Answering("Yes", Sub() Main.msNew.PerformClick()))
                ' The inner call cancels the save prompt. The outer call would open sample.gtm if
                ' a file dialog still appeared, so a kept set means Cancel stopped the open.
                Answering("Open", Sub() Answering("Cancel", Sub() Main.msOpen.PerformClick()), Enter("sample.gtm"))
                Main.m_cdgTrackData.CurrentCell = Main.m_cdgTrackData.Rows(0).Cells("Angle")
                ' With solutions present, starting an edit of Angle raises the prompt, and Cancel
                ' must leave the cell out of edit mode.
                Answering("Cancel", Sub() Main.m_cdgTrackData.BeginEdit(True))
                Assert.False(Main.m_cdgTrackData.IsCurrentCellInEditMode)
                Main.m_cdgTrackData.CurrentCell = Main.m_cdgTrackData.Rows(0).Cells("SectionName")
                ' Typing K over the section name prompts likewise, and Cancel keeps A.
                Answering("Cancel", Sub() CallPrivate(Main.m_cdgTrackData, "ProcessDialogKey", Keys.K))
                Assert.Equal("A", Main.m_cdgTrackData.CurrentCell.Value)
                ' The three rows are the small set's two pieces plus the grid's new row.
                intRowsKept = Main.m_cdgTrackData.RowCount
                Assert.Single(Solutions)
                Answering("No", Sub() Main.msNew.PerformClick())
                intRowsLeft = Main.m_cdgTrackData.RowCount
                Assert.Empty(Solutions)
            End Sub)
        Assert.Equal("Save changes?", dlgCancel.Caption)
        Assert.Equal(3, intRowsKept)
        Assert.Equal(1, intRowsLeft)
    End Sub

    <Fact>
    Public Sub ExitAsksToSaveChangesAndCancelStays()
        Dim dlgCancel As Dialog = Nothing
        Run(Sub()
                SearchSmallSet(True)
                ' Cancel at the Exit prompt must keep the form open and undisposed.
                dlgCancel = Answering("Cancel", Sub() Main.msExit.PerformClick())
            End Sub)
        Assert.True(dlgCancel.Answered)
        Assert.True(Main.Visible)
        Assert.False(Main.IsDisposed)
    End Sub

End Class
