Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the program once, on its own STA thread, as My.MyApplication does (OnCreateMainForm
''' names the default GTM instance), and runs the tests' steps on that thread.
''' </summary>
Friend Module App

    Friend ReadOnly SmallSet()() As String = {New String() {"A", "4", "90", "9", "14.137"}, _
                                              New String() {"C", "2", "0", "NA", "15"}}
    ' The one loop of the small set, found from the start section and from another piece.
    Friend Const Oval As String = "A2C0A2A2C0"
    Friend Const OvalFromC As String = "C0A2A2C0A2"

    Private m_frmMain As GTM

    Friend ReadOnly Property Main As GTM
        Get
            If m_frmMain Is Nothing Then
                Dim mreShown As New ManualResetEvent(False)
                Dim thrUi As New Thread(Sub()
                                            Dim appStart As New Global.GraphicTrackMaker.My.MyApplication
                                            CallPrivate(appStart, "OnCreateMainForm")
                                            m_frmMain = CType(appStart.GetType.GetProperty("MainForm", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(appStart), GTM)
                                            m_frmMain.Show()
                                            mreShown.Set()
                                            Application.Run()
                                        End Sub)
                thrUi.SetApartmentState(ApartmentState.STA)
                thrUi.IsBackground = True
                thrUi.Start()
                mreShown.WaitOne()
            End If
            Return m_frmMain
        End Get
    End Property

    ''' <summary>
    ''' The program's default form instances. They belong to the UI thread, so read this inside Run.
    ''' </summary>
    Friend ReadOnly Property Forms As Global.GraphicTrackMaker.My.MyProject.MyForms
        Get
            Return Global.GraphicTrackMaker.My.MyProject.Forms
        End Get
    End Property

    Friend Sub Run(ByVal actTest As Action)
        Dim exFailure As Exception = Nothing
        Main.Invoke(New MethodInvoker(Sub()
                                          Try
                                              actTest()
                                          Catch ex As Exception
                                              exFailure = ex
                                          End Try
                                      End Sub))
        If exFailure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(exFailure).Throw()
    End Sub

    ''' <summary>
    ''' Pumps messages until fnDone holds, so workers' completions and dialogs run.
    ''' </summary>
    Friend Sub WaitFor(ByVal fnDone As Func(Of Boolean), Optional ByVal intSeconds As Integer = 60)
        Dim swWait As Stopwatch = Stopwatch.StartNew()
        Do Until fnDone()
            If swWait.Elapsed.TotalSeconds > intSeconds Then Throw New TimeoutException("Waited " & intSeconds & " s")
            Application.DoEvents()
            Thread.Sleep(5)
        Loop
    End Sub

    Friend Function Busy() As Boolean
        Return Main.bgwSeqential.IsBusy OrElse Main.bgwEquivalent.IsBusy OrElse Main.bgwUnfair.IsBusy
    End Function

    Friend Class Dialog
        Friend Answered As Boolean
        Friend Caption As String
        Friend Message As String
    End Class

    Private ReadOnly m_lstAnswering As New List(Of Dialog)

    ''' <summary>
    ''' Runs actShow and answers the modal dialog that it opens: actFill may fill the dialog in, then
    ''' the button whose text is strButton is clicked, or the dialog is closed when strButton is
    ''' Nothing. The returned Dialog tells what was answered. Of nested calls the inner answers first.
    ''' </summary>
    Friend Function Answering(ByVal strButton As String, ByVal actShow As Action, _
                              Optional ByVal actFill As Action(Of Form) = Nothing) As Dialog
        Dim dlgSeen As New Dialog
        Dim tmrAnswer As New System.Windows.Forms.Timer With {.Interval = 50}
        m_lstAnswering.Add(dlgSeen)
        AddHandler tmrAnswer.Tick, Sub()
                                       If m_lstAnswering.Last IsNot dlgSeen Then Exit Sub
                                       For Each frmOpen As Form In Application.OpenForms
                                           Dim btnAnswer As Button = FindControl(Of Button)(frmOpen, Function(b) b.Text = strButton)
                                           If frmOpen.Modal AndAlso frmOpen.Visible AndAlso (strButton Is Nothing OrElse btnAnswer IsNot Nothing) Then
                                               tmrAnswer.Stop()
                                               m_lstAnswering.Remove(dlgSeen)
                                               dlgSeen.Answered = True
                                               dlgSeen.Caption = frmOpen.Text
                                               Dim fldText As FieldInfo = frmOpen.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                               If fldText IsNot Nothing Then dlgSeen.Message = CStr(fldText.GetValue(frmOpen))
                                               If actFill IsNot Nothing Then actFill(frmOpen)
                                               If strButton Is Nothing Then frmOpen.Close() Else btnAnswer.PerformClick()
                                               Exit For
                                           End If
                                       Next
                                   End Sub
        tmrAnswer.Start()
        Try
            actShow()
        Finally
            tmrAnswer.Stop()
            m_lstAnswering.Remove(dlgSeen)
        End Try
        Return dlgSeen
    End Function

    ''' <summary>
    ''' The first control of type T below ctlParent for which fnMatch holds.
    ''' </summary>
    Friend Function FindControl(Of T As Control)(ByVal ctlParent As Control, ByVal fnMatch As Func(Of T, Boolean)) As T
        For Each ctlChild As Control In ctlParent.Controls
            If TypeOf ctlChild Is T AndAlso fnMatch(CType(ctlChild, T)) Then Return CType(ctlChild, T)
            Dim ctlFound As T = FindControl(Of T)(ctlChild, fnMatch)
            If ctlFound IsNot Nothing Then Return ctlFound
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Runs actStart, a command that pumps messages until it ends (View Solutions), and each step
    ''' on a timer tick of its own while it runs. A failed step skips to the last, which must end
    ''' actStart.
    ''' </summary>
    Friend Sub Steps(ByVal actStart As Action, ByVal ParamArray actSteps() As Action)
        Dim qStep As New Queue(Of Action)(actSteps)
        Dim exFailure As Exception = Nothing
        Dim tmrStep As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler tmrStep.Tick, Sub()
                                     tmrStep.Stop()
                                     Try
                                         qStep.Dequeue()()
                                     Catch ex As Exception
                                         exFailure = ex
                                         Do While qStep.Count > 1
                                             qStep.Dequeue()
                                         Loop
                                     End Try
                                     If qStep.Count > 0 Then tmrStep.Start()
                                 End Sub
        tmrStep.Start()
        actStart()
        tmrStep.Stop()
        If exFailure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(exFailure).Throw()
        Assert.Empty(qStep)
    End Sub

    ''' <summary>
    ''' Views the solutions, runs each step on a tick of its own, then ends viewing with Escape.
    ''' </summary>
    Friend Sub ViewSolutions(ByVal ParamArray actSteps() As Action)
        Steps(Sub() Main.msViewSolutions.PerformClick(), actSteps.Concat(New Action() {Sub() Press(Keys.Escape)}).ToArray)
    End Sub

    Friend Sub Press(ByVal keyCode As Keys)
        CallPrivate(Main, "OnKeyDown", New KeyEventArgs(keyCode))
    End Sub

    ''' <summary>
    ''' Clears the program without a save prompt and enters rows as the grid's own edits do,
    ''' leaving out the cells given as Nothing.
    ''' </summary>
    Friend Sub NewSet(ByVal ParamArray strRows()() As String)
        SetPrivate(Main, "m_blnChange", False)
        SetPrivate(Main, "m_decWidth", 3D)
        SetPrivate(Main, "m_decMinWidth", 0.5D)
        SetPrivate(Main, "m_decTolerance", 0.5D)
        CallPrivate(Main, "SetToleranceComboBox")
        Main.msNew.PerformClick()
        Dim cdgGrid As CustomDataGridView = Main.m_cdgTrackData
        If strRows.Length > 0 Then cdgGrid.Rows.Add(strRows.Length)
        For intRow As Integer = 0 To strRows.Length - 1
            For Each celEach As DataGridViewCell In cdgGrid.Rows(intRow).Cells
                If strRows(intRow)(celEach.ColumnIndex) Is Nothing Then Continue For
                celEach.Value = strRows(intRow)(celEach.ColumnIndex)
                cdgGrid.CurrentCell = celEach
                CallPrivate(Main, "m_cdgTrackData_CellEndEdit", cdgGrid, Nothing)
            Next
        Next
    End Sub

    ''' <summary>
    ''' The small set with its solutions from a Sequential Search, Always Remove Duplicates as given.
    ''' </summary>
    Friend Sub SearchSmallSet(ByVal blnAlwaysRemove As Boolean)
        NewSet(SmallSet)
        Main.msAlwaysRemove.Checked = blnAlwaysRemove
        Main.msSequential.PerformClick()
        WaitFor(Function() Not Busy())
        Main.msAlwaysRemove.Checked = True
    End Sub

    Friend Function Solutions() As List(Of String)
        Return CType(GetPrivate(Main, "m_losFoundTracks"), List(Of String))
    End Function

    ''' <summary>
    ''' Answers an input box, a file dialog or a colour dialog with objValue.
    ''' </summary>
    Friend Function Enter(ByVal objValue As Object) As Action(Of Form)
        Return Sub(frmDialog)
                   If TypeOf objValue Is Color Then
                       Main.cdColor.Color = CType(objValue, Color)
                   Else
                       FindControl(Of Control)(frmDialog, Function(c) TypeOf c Is TextBox OrElse _
                           (c.GetType Is GetType(ComboBox) AndAlso CType(c, ComboBox).DropDownStyle = ComboBoxStyle.DropDown)).Text = CStr(objValue)
                   End If
               End Sub
    End Function

    ''' <summary>
    ''' Adds lane rows (lane, position) to the lane grid.
    ''' </summary>
    Friend Sub AddLanes(ByVal ParamArray strLanes()() As String)
        Main.m_cdgLaneCalc.Rows.Add(strLanes.Length)
        For intRow As Integer = 0 To strLanes.Length - 1
            Main.m_cdgLaneCalc.Rows(intRow).SetValues(strLanes(intRow))
        Next
    End Sub

    ''' <summary>
    ''' Replaces the solutions with strTracks.
    ''' </summary>
    Friend Sub SetSolutions(ByVal ParamArray strTracks() As String)
        Solutions.Clear()
        Solutions.AddRange(strTracks)
        SetPrivate(Main, "m_dblReducedFoundCount", CDbl(strTracks.Length))
    End Sub

    Friend Function GetPrivate(ByVal objOwner As Object, ByVal strName As String) As Object
        Return objOwner.GetType.GetField(strName, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(objOwner)
    End Function

    Friend Sub SetPrivate(ByVal objOwner As Object, ByVal strName As String, ByVal objValue As Object)
        objOwner.GetType.GetField(strName, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(objOwner, objValue)
    End Sub

    Friend Function CallPrivate(ByVal objOwner As Object, ByVal strName As String, ByVal ParamArray objArgs() As Object) As Object
        Dim typOwner As Type = objOwner.GetType
        Dim mthFound As MethodInfo = Nothing
        Do While mthFound Is Nothing
            mthFound = typOwner.GetMethod(strName, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.DeclaredOnly)
            typOwner = typOwner.BaseType
        Loop
        Return mthFound.Invoke(objOwner, objArgs)
    End Function

End Module
