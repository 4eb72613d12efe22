''' <summary>
''' Runs a GamePlacementEngine on a background thread and shows its statistics in labels, a progress
''' bar and a read-only report box. StartButton_Click starts the thread, and later clicks either ask
''' the engine to pause or resume the suspended thread. updateInterface reads the engine's stats,
''' suspends the thread once the engine reports it is paused, and on completion enables the viewers
''' and builds the report at most once. The caller hands in a FormResult through setFormResult. Back
''' sets it to CANCELLED, and Accept sets it to ACCEPTED after optionally releasing unused automatic
''' field time.
''' </summary>
Public Class PlacementSummery

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub

    ' member variables
	Private ivDivision As Division
    Private ivPlacementEngine As GamePlacementEngine
    Private ivFormResult As FormResult
    ''' <summary>
    ''' Guards doPlacementReport so that repeated updateInterface calls after completion run it only
    ''' once.
    ''' </summary>
    Private ivBuiltReport As Boolean = False
    ''' <summary>
    ''' Started by the first Start click, then suspended and resumed on later clicks. A thread can
    ''' be started only once, so the start branch depends on the engine not yet running.
    ''' </summary>
    Private ivPlacementThread As System.Threading.Thread

    ''' <summary>
    ''' Must be called before Back or Accept is clicked, because both write to this object. The form
    ''' has no control box, so those two buttons are its only way to close, and NONE stays only if
    ''' neither is clicked.
    ''' </summary>
    Public Sub setFormResult(ByVal pResult As FormResult)
        ivFormResult = pResult
        ivFormResult.ivResult = FormResult.FormResultType.NONE
    End Sub

    ''' <summary>
    ''' Binds the page to the division: builds its placement engine and the thread that runs it,
    ''' and shows the engine's starting state.
    ''' </summary>
    Public Sub setDivision(ByVal pDivision As Division)
        ivDivision = pDivision
        ivPlacementEngine = New GamePlacementEngine(ivDivision, Me)
        ivPlacementThread = New System.Threading.Thread(AddressOf runPlacement)
        ivPlacementThread.IsBackground = True
        initInterface()
        updateInterface()
    End Sub

    Private Sub runPlacement()
        ivPlacementEngine.run()
        updateInterface()
    End Sub

    Private Sub initInterface()
        ' The maximum is the total game count, so updateInterface can put the placed count
        ' straight into Value. A value above Maximum would throw.
        ProgressBar1.Maximum = ivPlacementEngine.getPlacementStats().getNumGames()
        TotalGamesLabel.Text = ivPlacementEngine.getPlacementStats().getNumGames()
        EngineStatusLabel.ForeColor = Color.Black
        EngineStatusLabel.Text = ""
        ProgressBar1.Value = 0
    End Sub

    ' updateInterface() - this function processes/updates messages/displays for the AI thread being run. updateInterface()
    '   is called by the function that starts the ivPlacementThread function.
    Public Sub updateInterface()
        ' The engine's thread calls this; the form is updated on its own thread (Mono fails otherwise).
        ' Accept can close the page once every game is placed while the engine ends its last phase;
        ' a closed page has nothing left to show.
        If InvokeRequired Then
            If IsHandleCreated Then Invoke(New MethodInvoker(AddressOf updateInterface))
            Return
        End If
        ' This variable holds the placed count here and is reused for the unplaced count in the
        ' completion branch.
        Dim numGamesPlacedShort As Int16 = ivPlacementEngine.getPlacementStats().getNumPlacedGames()
        PlacedGamesLabel.Text = numGamesPlacedShort
        If ivPlacementEngine.isRunning Then
            PhaseLabel.Text = ivPlacementEngine.getPlacementStats().phase_major
            StepLabel.Text = ivPlacementEngine.getPlacementStats().phase_minor
            ProgressBar1.Value = numGamesPlacedShort
            ' Pausing is cooperative. StartButton_Click only sets the engine's pause flag, and the
            ' thread is suspended here once the engine reports isPaused. The controls are
            ' re-enabled at the same point so the user can continue, accept, go back or inspect
            ' the results.
            If ivPlacementEngine.isPaused Then
                MainMessageLabel.Text = "Paused. Press 'Continue' to finish scheduling."
                EngineStatusLabel.ForeColor = Color.Firebrick
                EngineStatusLabel.Text = "- [idle]"
                StartButton.Text = "Continue"
                StartButton.Enabled = True
                OKButton.Enabled = True
                BackButton.Enabled = True
                ViewBracketButton.Enabled = True
                ViewTimeslotsButton.Enabled = True
                ivPlacementThread.Suspend()
            End If
        End If

        ' Completion disables Start, leaving Accept and Back as the only ways forward.
        If ivPlacementEngine.isComplete() Then
            ' enable the GUI controls
            StartButton.Text = "Start"
            StartButton.Enabled = False
            OKButton.Enabled = True
            BackButton.Enabled = True
            ViewBracketButton.Enabled = True
            ViewTimeslotsButton.Enabled = True
            PhaseLabel.Enabled = False
            StepLabel.Enabled = False
            EngineStatusLabel.ForeColor = Color.Black
            EngineStatusLabel.Text = ""
            ProgressBar1.Visible = False
            ' set the phase and step labels
            PhaseLabel.TextAlign = ContentAlignment.MiddleCenter
            StepLabel.TextAlign = ContentAlignment.MiddleCenter
            PhaseLabel.Text = "--"
            StepLabel.Text = "---"
            ' check to see if all the games were placed. if they weren't, then display the reason
            '   why they games were not placed.
            If ivPlacementEngine.getPlacementStats.getNumGames <> ivPlacementEngine.getPlacementStats.getNumPlacedGames Then
                ' With NO_TIME, any shortfall is reported as a finished division and no report is
                ' built.
                If ivDivision.getTimeAssignmentType = Division.BracketTimeType.NO_TIME Then
                    MainMessageLabel.Text = "There are no time assignments." + Chr(13) + Chr(10) + "Division complete."
                Else
                    numGamesPlacedShort = ivPlacementEngine.getPlacementStats.getNumGames - ivPlacementEngine.getPlacementStats.getNumPlacedGames
                    If numGamesPlacedShort = 1 Then
                        MainMessageLabel.Text = "1 game was not scheduled."
                    Else
                        MainMessageLabel.Text = numGamesPlacedShort.ToString + " games were not scheduled."
                    End If
                    MainMessageLabel.Text += " Review your placement report for details."
                    If Not ivBuiltReport Then
                        ivPlacementEngine.getPlacementStats().doPlacementReport(PlacementReportTextBox)
                        ivBuiltReport = True
                    End If
                End If
            Else
                ' all the games were placed.
                TotalGamesLabel.ForeColor = Color.Blue
                PlacedGamesLabel.ForeColor = Color.Blue
                PhaseLabel.ForeColor = Color.Blue
                StepLabel.ForeColor = Color.Blue
                MainMessageLabel.Text = "Success! All games were scheduled."
                ' When every game is placed, the report is built only for AUTO_TIME divisions.
                If ivDivision.getTimeAssignmentType = Division.BracketTimeType.AUTO_TIME Then
                    If Not ivBuiltReport Then
                        ivPlacementEngine.getPlacementStats().doPlacementReport(PlacementReportTextBox)
                        ivBuiltReport = True
                    End If
                End If
            End If
        End If ' end of , if (placementEngine.isComplete()) ...
        ' Forces an immediate repaint so that the label and progress changes show at once.
        Me.Refresh()
    End Sub

    Private Sub BackButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackButton.Click
        ivFormResult.ivResult = FormResult.FormResultType.CANCELLED
        Me.Close()
    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Dim tempAuto As AutoTimeSlotController
        ' Only AUTO_TIME divisions are offered the release. Yes removes the unused slots, and No
        ' calls undefineUnusedSlots instead. Either way the result becomes ACCEPTED.
        If ivDivision.getTimeAssignmentType = Division.BracketTimeType.AUTO_TIME Then
            tempAuto = New AutoTimeSlotController(ivDivision)
            If tempAuto.hasUnusedSlots() Then
                Dim result As MsgBoxResult
                result = MsgBox("This division has been assigned field time that was not used during game placement." + Chr(13) + Chr(10) + _
                            "Would you like to release the unused time so that it is available to other divisions?", MsgBoxStyle.YesNo)
                If result = MsgBoxResult.Yes Then
                    tempAuto.removeUnusedSlots()
                    MsgBox("The unused time has been successfully released.", MsgBoxStyle.Information)
                Else
                    ' hold unused time for division
                    tempAuto.undefineUnusedSlots()
                End If
            End If
        End If  ' end if regarding time assignment type
        ivFormResult.ivResult = FormResult.FormResultType.ACCEPTED
        Me.Close()
    End Sub

	Private Sub StartButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartButton.Click
        ' The hourglass is shown for the whole handler and restored at its end, whichever branch
        ' runs.
        AppController.mousePointerToHourGlass()
        ' The button acts in three states: if the engine is not running, it starts the thread; if
        ' the thread is suspended, it resumes it; otherwise it asks the engine to pause.
        If Not ivPlacementEngine.isRunning() Then
            MainMessageLabel.Text = "Please wait while I schedule your games..."
            EngineStatusLabel.ForeColor = Color.DarkGreen
            EngineStatusLabel.Text = "- [running]"
            PhaseLabel.TextAlign = ContentAlignment.MiddleRight
            StepLabel.TextAlign = ContentAlignment.MiddleRight
            StartButton.Text = "Pause"
            OKButton.Enabled = False
            BackButton.Enabled = False
            ProgressBar1.Visible = True
            ViewBracketButton.Enabled = False
            ViewTimeslotsButton.Enabled = False
            ivPlacementThread.Start()
        Else
            ' Suspended from this thread while it waits for the form, the engine's thread shows
            ' SuspendRequested (and Background) until it runs again.
            If (ivPlacementThread.ThreadState And (Threading.ThreadState.Suspended Or Threading.ThreadState.SuspendRequested)) <> 0 Then
                MainMessageLabel.Text = "Game placement has been resumed. Scheduling..."
                EngineStatusLabel.ForeColor = Color.DarkGreen
                EngineStatusLabel.Text = "- [running]"
                StartButton.Text = "Pause"
                ViewBracketButton.Enabled = False
                ViewTimeslotsButton.Enabled = False
                OKButton.Enabled = False
                BackButton.Enabled = False
                ' The engine's pause flag is cleared before Resume. Otherwise updateInterface
                ' could still see isPaused and suspend the thread again straight away.
                ivPlacementEngine.unPause()
                ivPlacementThread.Resume()
            Else
                MainMessageLabel.Text = "Attempting to 'Pause' placement engine. This must be done safely and may take a minute or two."
                EngineStatusLabel.ForeColor = Color.Firebrick
                EngineStatusLabel.Text = "- [halting]"
                StartButton.Text = "halting..."
                ' This only requests a pause. Every button stays disabled until updateInterface
                ' sees isPaused and suspends the thread.
                ivPlacementEngine.pause()
                StartButton.Enabled = False
                OKButton.Enabled = False
                BackButton.Enabled = False
                ViewBracketButton.Enabled = False
                ViewTimeslotsButton.Enabled = False
            End If
        End If
        AppController.mousePointerToNormal()
    End Sub

    Private Sub PlacementSummery_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Restores the normal pointer when the form loads.
        AppController.mousePointerToNormal()
    End Sub

    Private Sub ViewBracketButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewBracketButton.Click
        Dim bracketViewDialog As BracketViewer
        bracketViewDialog = New BracketViewer
        ' The viewer opens modally for this division. Its button is enabled only while placement
        ' is paused or complete.
        bracketViewDialog.setDivision(ivDivision)
        bracketViewDialog.ShowDialog()
        bracketViewDialog.Dispose()
    End Sub

    Private Sub ViewTimeslotsButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewTimeslotsButton.Click
        Dim fieldReportView As FieldReportViewer
        fieldReportView = New FieldReportViewer
        AppController.mousePointerToHourGlass()
        fieldReportView.ShowDialog()
        fieldReportView.Dispose()
    End Sub

End Class
