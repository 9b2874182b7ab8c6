''' <summary>
''' Checks the track grid's keyboard filter, the cells it works out from one another, and when the
''' menus become enabled, on sets loaded with NewSet. Keys go through the grid's ProcessDialogKey,
''' and cell commits go through the form's CellEndEdit handler. Both are called by reflection on the
''' UI thread.
''' </summary>
Public Class GridTests

    ''' <summary>
    ''' True when the grid swallows the key, as it does for a refused key.
    ''' </summary>
    Private Function Refused(ByVal keyData As Keys) As Boolean
        ' ProcessDialogKey returns true when it handled the key, and then the key goes no further.
        Return CBool(CallPrivate(Main.m_cdgTrackData, "ProcessDialogKey", keyData))
    End Function

    Private Function Cell(ByVal intRow As Integer, ByVal strColumn As String) As DataGridViewCell
        Return Main.m_cdgTrackData.Rows(intRow).Cells(strColumn)
    End Function

    <Fact>
    Public Sub KeysAreFilteredByColumn()
        Run(Sub()
                NewSet(SmallSet)
                Dim cdgGrid As CustomDataGridView = Main.m_cdgTrackData
                cdgGrid.CurrentCell = Cell(0, "Number")
                ' In Number only plain digits pass, whether from the top row or the keypad;
                ' letters and shifted digits are refused.
                Assert.False(Refused(Keys.D6))
                Assert.False(Refused(Keys.NumPad6))
                Assert.True(Refused(Keys.A))
                Assert.True(Refused(Keys.D6 Or Keys.Shift))

                ' Escape undoes an edit and Shift+Tab goes back a column.
                cdgGrid.CurrentCell = Cell(0, "Angle")
                cdgGrid.BeginEdit(True)
                cdgGrid.EditingControl.Text = "45"
                Refused(Keys.Escape)
                Assert.False(cdgGrid.IsCurrentCellInEditMode)
                Assert.Equal("90", Cell(0, "Angle").Value)
                ' The columns run SectionName, Number, Angle, Radius, Length, as the rows that
                ' NewSet fills show, so Shift+Tab from Angle lands on Number.
                Refused(Keys.Shift Or Keys.Tab)
                Assert.Equal("Number", cdgGrid.CurrentCell.OwningColumn.Name)

                ' A letter already in use stays out; a new one goes into the new row and moves on.
                cdgGrid.CurrentCell = Cell(2, "SectionName")
                ' Row 2 is the new row below the two pieces. C is already taken, so the cell stays
                ' put and unedited, while K is entered and moves on to Number.
                Refused(Keys.C)
                Assert.Equal(0, cdgGrid.CurrentCell.ColumnIndex)
                Assert.False(cdgGrid.IsCurrentCellInEditMode)
                Refused(Keys.K)
                Assert.Equal(1, cdgGrid.CurrentCell.ColumnIndex)
                Assert.Equal("K", Cell(2, "SectionName").Value)
                ' Under Mono a refused letter already starts editing; an accepted one still goes in.
                cdgGrid.CurrentCell = Cell(3, "SectionName")
                cdgGrid.BeginEdit(True)
                Refused(Keys.L)
                Assert.Equal(1, cdgGrid.CurrentCell.ColumnIndex)
                Assert.Equal("L", Cell(3, "SectionName").Value)
            End Sub)
    End Sub

    <Fact>
    Public Sub EditingOneOfRadiusLengthAndAngleWorksOutTheOthers()
        Run(Sub()
                NewSet(New String() {"A", "2", "90", "9", Nothing}, New String() {"B", "2", "45", Nothing, "9.425"}, _
                       New String() {"C", "2", "30", "5", Nothing})
                ' Radius 9 at 90 degrees gives 9 × π/2 = 14.137, and length 9.425 at 45 degrees
                ' gives 9.425 ÷ (π/4) = 12.
                Assert.Equal("14.137", Cell(0, "Length").Value)
                Assert.Equal("12", Cell(1, "Radius").Value)
                Cell(2, "Angle").Value = "0"
                Main.m_cdgTrackData.CurrentCell = Cell(2, "Angle")
                CallPrivate(Main, "m_cdgTrackData_CellEndEdit", Main.m_cdgTrackData, Nothing)
                ' At an angle of 0 the radius becomes NA and read-only.
                Assert.Equal("NA", Cell(2, "Radius").Value)
                Assert.True(Cell(2, "Radius").ReadOnly)
            End Sub)
    End Sub

    <Fact>
    Public Sub MenusWaitForAFullGridOfMoreThanOnePiece()
        Run(Sub()
                ' The second piece's empty length leaves the grid incomplete, so Tools stays
                ' disabled until the length is filled with 15.
                NewSet(New String() {"A", "4", "90", "9", "14.137"}, New String() {"C", "2", "0", "NA", ""})
                Assert.False(Main.msTools.Enabled)
                Cell(1, "Length").Value = "15"
                Main.m_cdgTrackData.CurrentCell = Cell(1, "Length")
                CallPrivate(Main, "m_cdgTrackData_CellEndEdit", Main.m_cdgTrackData, Nothing)
                Assert.Equal({True, True, True}, {Main.msEdit.Enabled, Main.msTools.Enabled, Main.msWindow.Enabled})
                NewSet(New String() {"A", "1", "90", "9", "14.137"})
                Assert.False(Main.msTools.Enabled)
            End Sub)
    End Sub

End Class
