Partial Public Class ApplicationController
    ''' <summary>
    ''' The main MDI window. It is the MDI parent of every mode form and the owner of every dialog
    ''' this class shows.
    ''' </summary>
    Private ivMother As MotherMDI
    ''' <summary>
    ''' The mode last set by switchToMode. It is kept apart from [Global].ivApplicationMode, which
    ''' the load methods, startNewTournament and startWizard also set.
    ''' </summary>
    Private ivCurrMode As APPLICATION_MODE
    ''' <summary>
    ''' Backs isExitingTournament. While it is True, switching to NO_TOURNAMENT does not call
    ''' startApplication, so the intro screen does not come back.
    ''' </summary>
    Private ivExiting As Boolean = False
    ''' <summary>
    ''' Created in startApplication, so getRegistrar and passRegisteredRestriction depend on
    ''' startApplication having run first.
    ''' </summary>
    Private ivRegistrar As Registrar
    ''' <summary>
    ''' Held so that switchToMode can tell the open division manager it is closing for a mode
    ''' change. A new instance replaces it each time loadDivisionManager runs.
    ''' </summary>
    Private ivDivMan As DivisionManager

    <STAThread()> Public Shared Sub Main()
        Dim MyFileName As String = ""
        ' The controller and main window must exist before startApplication, because its checks
        ' and dialogs use ivMother as their owner.
        [Global].AppController = New ApplicationController
        [Global].AppController.setMom(New MotherMDI())
        [Global].AppController.startApplication()

        'Find if a command line Argument included a tournamentFile
        For Each cmd As String In Environment.GetCommandLineArgs()
            ' GetCommandLineArgs also yields the program path itself. Only the last three
            ' characters are compared after upper-casing: for "cup.trn", of length 7, Right
            ' gives "trn". When several arguments match, the last one wins.
            If UCase(Right(cmd, 3)).Equals("TRN") Then
                MyFileName = cmd
            End If
        Next

        If Not Trim(MyFileName).Equals("") Then
            'Open up the file....
            If ([Global].AppController.passRegisteredRestriction()) Then [Global].AppController.openTournament(MyFileName)
        End If

        ' Runs the message loop on the main window; the program ends when that window closes.
        Application.Run([Global].AppController.getMom())
    End Sub

    Public Sub setMom(ByVal pMom As MotherMDI)
        ivMother = pMom
    End Sub
    Public Function getMom() As MotherMDI
        Return ivMother
    End Function
    Public Function getRegistrar() As Registrar
        Return ivRegistrar
    End Function

    'This method, with the associated method, mousePointerToNormal(), should 
    'be used whenever an extended period of processing is required.  It should
    '   always be the responsibility of the calling method to set the pointer
    '   back to normal when finished
    Public Sub mousePointerToHourGlass()
        ' Goes through [Global].AppController rather than ivMother, so it reaches the main window
        ' only after Main has set both.
        [Global].AppController.getMom().Cursor = Cursors.WaitCursor
    End Sub
    Public Sub mousePointerToNormal()
        [Global].AppController.getMom().Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Brings the program back to its start screen. It runs at launch and again whenever
    ''' switchToMode returns to NO_TOURNAMENT.
    ''' </summary>
    Public Sub startApplication()
        Dim myIntro As Intro = New Intro()
        ivRegistrar = New Registrar
        ' The global mode is reset to NO_TOURNAMENT every time, whatever mode was active before.
        [Global].ivApplicationMode = APPLICATION_MODE.NO_TOURNAMENT

        ' Clears any forms left from a previous tournament before the intro is shown.
        closeMDIForms()

        ' A tampered install shows the lockdown message and closes the main window when that
        ' message returns False. The intro is never shown while the install is tampered.
        If ivRegistrar.isTampered() Then If False = ivRegistrar.doLockdownMessage Then ivMother.Close()
        If Not ivRegistrar.isTampered Then
            ' Only a copy that is neither registered nor leased is held to the trial; registered
            ' or leased copies go straight to the intro.
            If (False = (ivRegistrar.isFullyRegistered() Or ivRegistrar.isLeased)) Then
                ' A count of 0 still counts as active. Only a negative count, such as -1, forces
                ' the key dialog.
                If (ivRegistrar.getTrialDaysRemaining() < 0) Then
                    MsgBox("Your active period has expired. Please enter your registration key on the following screen.")
                    Dim myRegister As RegisterNow = New RegisterNow
                    myRegister.ShowDialog(ivMother)
                    ' The registrar is asked again after the dialog, so a key entered there lets
                    ' startup continue to the intro.
                    If ivRegistrar.isFullyRegistered() Or ivRegistrar.isLeased() Then
                        makeMDIChild(myIntro)
                        myIntro.Show()
                    Else
                        ivMother.Close()
                    End If
                Else
                    makeMDIChild(myIntro)
                    myIntro.Show()
                End If
            Else
                makeMDIChild(myIntro)
                myIntro.Show()
            End If
        End If
    End Sub

    Public Function openTournament() As Boolean
        Dim OFD As OpenFileDialog
        Dim Success As Boolean = False

        ' The current tournament stays open unless unloadTournament(True) returns True.
        If Me.unloadTournament(True) Then
            If passRegisteredRestriction() Then
                ' The main window's own dialog is reused, and its settings are reassigned on every
                ' call.
                OFD = ivMother.OpenFileDialog
                OFD.Filter = "Tournament Files (*.trn)|*.trn|All Files (*.*) |*.*"
                OFD.FilterIndex = 1
                OFD.DefaultExt = "trn"
                OFD.CheckFileExists = True
                OFD.CheckPathExists = True
                OFD.Multiselect = False
                OFD.AddExtension = True

                ' Cancelling leaves Success False and loads nothing.
                If DialogResult.OK = OFD.ShowDialog() Then
                    Success = Me.openTournament(OFD.FileName)
                End If
            End If
        End If

        Return Success
    End Function
    Public Function openTournament(ByVal pFilePath As String) As Boolean
        Dim Success As Boolean

        Try
            ' The saved path is recorded only when load returns True, so a later save without
            ' prompting writes back to this file.
            If (TournamentFactory.load(pFilePath)) Then
                Success = True
                [Global].ivTournament.setSavedFilePath(pFilePath)
            End If
        Catch ex As Exception
            MsgBox("Problem opening " + pFilePath + ":" + ControlChars.Cr + ex.Message)
            ' An exception shows the message, calls unloadTournament(False) and leaves Success
            ' False.
            unloadTournament(False)
        End Try

        ' The cursor is reset on every path, success or failure, so a caller that set the
        ' hourglass before opening is covered.
        mousePointerToNormal()

        Return Success
    End Function
    ''' <summary>
    ''' Returns True only when the file was written. Passing True for pForcePrompt always shows the
    ''' dialog, acting as Save As.
    ''' </summary>
    Public Function saveTournament(ByVal pForcePrompt) As Boolean
        Dim FilePath As String
        Dim Failure As Boolean = False

        ' The dialog appears when forced, or when the tournament has no saved path yet.
        If pForcePrompt Or (Not [Global].ivTournament.hasSavedFilePath()) Then
            Dim SFD As SaveFileDialog = ivMother.SaveFileDialog
            SFD.Filter = "Tournament Files (*.trn)|*.trn|All Files (*.*) |*.*"
            SFD.FilterIndex = 1
            SFD.DefaultExt = "trn"
            SFD.AddExtension = True
            SFD.CheckPathExists = True
            SFD.CreatePrompt = False
            SFD.ValidateNames = True

            ' Prefills the dialog with the current file, or with the tournament name on a first
            ' save.
            If [Global].ivTournament.hasSavedFilePath Then
                SFD.FileName = [Global].ivTournament.getSavedFilePath
            Else
                SFD.FileName = [Global].ivTournament.getName
            End If

            If DialogResult.OK = SFD.ShowDialog() Then
                FilePath = SFD.FileName
            Else
                ' Cancelling skips the save and makes the method return False.
                Failure = True
            End If
        Else
            FilePath = [Global].ivTournament.getSavedFilePath
        End If

        If Not Failure Then
            Try
                ' A False from save without an exception also makes the method return False, but
                ' no message is shown.
                If TournamentFactory.save(FilePath) Then
                    Failure = False
                    [Global].ivTournament.setSavedFilePath(FilePath)
                    ' The dirty flag is cleared only after a successful write, so a failed save
                    ' leaves the changes marked as unsaved.
                    [Global].ivTournament.setDirty(False)
                Else
                    Failure = True
                End If
            Catch ex As Exception
                MsgBox("Problem saving " + FilePath + ":" + ControlChars.Cr + ex.Message + ControlChars.Cr + "Contact technical support for assistance.")
                Failure = True
            End Try
        End If

        Return Not Failure
    End Function

    ''' <summary>
    ''' Closes all current forms and opens the forms of the requested mode. It updates the menu
    ''' checks so that exactly one mode item is checked, or none for NO_TOURNAMENT.
    ''' </summary>
    Public Sub switchToMode(ByVal pMode As APPLICATION_MODE)
        Dim resuscitate As Boolean = False
        ' Only moves from the division manager to the game interface or the tournament controller
        ' are tested; going to NO_TOURNAMENT skips the test.
        If ivCurrMode = APPLICATION_MODE.DIVISION_MANAGER And Not pMode = APPLICATION_MODE.DIVISION_MANAGER And Not pMode = APPLICATION_MODE.NO_TOURNAMENT Then
            'We are attempting to leave the division manager, test for bad divisions
            ivDivMan.setClosingForModeShift(True)
            ' For example, a tournament with zero divisions sets resuscitate. The forms then
            ' close, no new mode is loaded, and ivCurrMode stays DIVISION_MANAGER.
            If (ivTournament.hasBadDivisions() Or ivTournament.getDivisions().Count = 0) Then
                resuscitate = True
            End If
        End If

        ' Forms are closed in every case, so the division manager has already been marked as
        ' closing for a mode shift when its Close runs.
        closeMDIForms()

        If Not resuscitate Then 'If so, DivMan will reacquire it...
            If pMode = APPLICATION_MODE.DIVISION_MANAGER Then
                ivCurrMode = pMode
                ivMother.menuItem_DivisionManager.Checked = True
                ivMother.menuItem_GameInterface.Checked = False
                ivMother.menuItem_Controller.Checked = False
                loadDivisionManager()
            ElseIf pMode = APPLICATION_MODE.GAME_INTERFACE Then
                ivCurrMode = pMode
                ivMother.menuItem_DivisionManager.Checked = False
                ivMother.menuItem_GameInterface.Checked = True
                ivMother.menuItem_Controller.Checked = False
                loadGameInterface()
            ElseIf pMode = APPLICATION_MODE.NO_TOURNAMENT Then
                ivCurrMode = pMode
                ivMother.menuItem_DivisionManager.Checked = False
                ivMother.menuItem_GameInterface.Checked = False
                ivMother.menuItem_Controller.Checked = False
                ' Clears the shared tournament and resets GameFactory, so the next tournament
                ' starts without state from this one.
                ivTournament = Nothing
                initializeStaticClasses()
                ' When isExitingTournament is True, startApplication is not called and no intro is
                ' opened.
                If Not Me.isExitingTournament() Then
                    startApplication()
                End If
            ElseIf pMode = APPLICATION_MODE.TOURNAMENT_CONTROLLER Then
                ivCurrMode = pMode
                ivMother.menuItem_DivisionManager.Checked = False
                ivMother.menuItem_GameInterface.Checked = False
                ivMother.menuItem_Controller.Checked = True
                loadTournamentController()
            End If
        End If
    End Sub
    Private Sub initializeStaticClasses()
        GameFactory.initialize()
    End Sub

    Private Sub loadTournamentController()
        Dim TC As TournamentController = New TournamentController

        [Global].ivApplicationMode = APPLICATION_MODE.TOURNAMENT_CONTROLLER
        ' Owned by the main window and its MDI child; closeMDIForms closes it with the other MDI children.
        ivMother.AddOwnedForm(TC)
        makeMDIChild(TC)
        TC.Show()
    End Sub
    Private Sub loadDivisionManager()
        mousePointerToHourGlass()

        [Global].ivApplicationMode = APPLICATION_MODE.DIVISION_MANAGER
        ' A new DivisionManager is created on each entry, and its reference is kept for
        ' switchToMode's bad-division check.
        ivDivMan = New DivisionManager
        ivMother.AddOwnedForm(ivDivMan)
        makeMDIChild(ivDivMan)
        ivDivMan.Show()

        mousePointerToNormal()
    End Sub
    Private Sub loadGameInterface()
        Dim newSI As ScheduleInterface
        Dim newClipBoard As ClipBoard

        mousePointerToHourGlass()

        newSI = New ScheduleInterface
        newClipBoard = New ClipBoard
        [Global].ivApplicationMode = APPLICATION_MODE.GAME_INTERFACE
        ivMother.AddOwnedForm(newSI)
        ivMother.AddOwnedForm(newClipBoard)
        makeMDIChild(newSI)
        makeMDIChild(newClipBoard)
        ' The clipboard is attached before either form is shown. initializeLocations runs both
        ' before and after the two forms are displayed.
        newSI.setClipBoard(newClipBoard)
        newSI.initializeLocations()
        newSI.Show()
        newClipBoard.Show()

        newSI.initializeLocations()

        mousePointerToNormal()
    End Sub
    ''' <summary>
    ''' Builds a fresh tournament through two dialogs, tournament setup and then field setup. It
    ''' opens the division manager only once both are accepted.
    ''' </summary>
    Public Sub startNewTournament()
        Dim SWIZ As FieldSetup
        Dim result As New FormResult

        If Me.unloadTournament(True) Then
            closeMDIForms()
            ' Replaces the shared tournament and gives it an empty field collection before any
            ' setup dialog sees it.
            ivTournament = New Tournament()
            [Global].ivApplicationMode = APPLICATION_MODE.NO_TOURNAMENT
            ivTournament.setFieldCollection(New FieldCollection)
            ' One FormResult is shared by both dialogs; each dialog writes its outcome into it,
            ' and the loop reads it after ShowDialog.
            Do
                Dim TS As TournSetup = New TournSetup()
                ivMother.AddOwnedForm(TS)
                TS.setFormResult(result)
                TS.ShowDialog(ivMother)
                ' Any result other than ACCEPTED from tournament setup discards the new tournament
                ' and returns without a mode change.
                If Not result.ivResult = FormResult.FormResultType.ACCEPTED Then
                    unloadTournament(False)
                    Exit Sub
                Else
                    SWIZ = New FieldSetup
                    ivMother.AddOwnedForm(SWIZ)
                    SWIZ.setFormResult(result)
                    SWIZ.ShowDialog(ivMother)
                End If
            Loop While (result.ivResult <> FormResult.FormResultType.ACCEPTED)
            switchToMode(APPLICATION_MODE.DIVISION_MANAGER)
        End If
    End Sub
    ''' <summary>
    ''' Steps through the setup dialogs for one division as pages numbered 1 to 11. Acceptance moves
    ''' forward and cancel moves back, with one shared FormResult that every page writes to.
    ''' </summary>
    Public Sub startWizard(ByVal pDivision As Division)
        Dim result As New FormResult
        Dim DivisionNameForm As TeamNames
        Dim timeSlotter As AutoTimeslots
        Dim bracketForm As BracketSetup
        Dim divisionForm As DivisionSetup
        Dim gameTimeLength As GameLength
        Dim phase1Intro As Phase1Intro
        Dim phase2Intro As Phase2Intro
        Dim phase3Intro As Phase3Intro
        Dim summeryForm As PlacementSummery
        Dim poolForm As PoolSetup
        Dim Index As Integer
        [Global].ivApplicationMode = APPLICATION_MODE.DIVISION_MANAGER

        Index = 1
        ' The loop ends when Index reaches 0, by cancelling the first page, or 12, by accepting
        ' the summary page.
        While ((Index <= 11) And (Index > 0))
            Select Case Index
                Case 1
                    phase1Intro = New Phase1Intro
                    phase1Intro.setFormResult(result)
                    phase1Intro.ShowDialog(ivMother)
                    ' Cancelling the first page sets Index to 0, which leaves the wizard.
                    If result.ivResult = FormResult.FormResultType.CANCELLED Then
                        Index = Index - 1
                    Else
                        Index = Index + 1
                    End If
                    phase1Intro.Close()
                Case 2
                    divisionForm = New DivisionSetup
                    divisionForm.setDivision(pDivision)
                    divisionForm.setFormResult(result)
                    divisionForm.ShowDialog(ivMother)
                    If result.ivResult = FormResult.FormResultType.CANCELLED Then
                        Index = Index - 1
                    Else
                        'If we have pools, we come to pool setup.
                        'if we need a bracket, we come to bracket setup
                        'otherwise, we move to team name setup
                        If pDivision.hasPools Then
                            Index = Index + 1
                        Else
                            ' Without pools the wizard jumps from page 2 to page 4, so bracket
                            ' setup is always shown in that case.
                            Index = Index + 2
                        End If
                    End If
                    divisionForm.Close()
                Case 3
                    ' Page 3 is reached only when the division has pools, either forward from page
                    ' 2 or back from page 4.
                    If pDivision.hasPools Then
                        poolForm = New PoolSetup
                        poolForm.setDivision(pDivision)
                        poolForm.setFormResult(result)
                        poolForm.ShowDialog(ivMother)
                        If result.ivResult = FormResult.FormResultType.CANCELLED Then
                            Index = Index - 1
                        Else
                            'If we have pools, we come to pool setup.
                            'if we need a bracket, we come to bracket setup
                            'otherwise, we move to team name setup
                            If pDivision.needsBracket Then
                                Index = Index + 1
                            Else
                                ' With pools and no bracket, accepting jumps from page 3 to page
                                ' 5, giving the path 1, 2, 3, 5, 6.
                                Index = Index + 2
                            End If
                        End If
                        poolForm.Close()
                    End If
                Case 4
                    bracketForm = New BracketSetup
                    bracketForm.setDivision(pDivision)
                    bracketForm.setFormResult(result)
                    bracketForm.ShowDialog(ivMother)
                    If result.ivResult = FormResult.FormResultType.CANCELLED Then
                        'Cancelled from bracketSetup, we need to determin whether 
                        'Decrement the index by one or two.  we need to determine whether
                        'we had jumped over a process
                        If pDivision.hasPools Then
                            Index = Index - 1
                        Else
                            ' Without pools, page 3 was skipped, so cancelling goes from page 4
                            ' back to page 2.
                            Index = Index - 2
                        End If
                    Else
                        'Accepted from bracket setup
                        Index = Index + 1
                    End If
                    bracketForm.Close()

                Case 5

                    DivisionNameForm = New TeamNames
                    DivisionNameForm.setDivision(pDivision)
                    DivisionNameForm.setFormResult(result)
                    DivisionNameForm.ShowDialog(ivMother)
                    If result.ivResult = FormResult.FormResultType.CANCELLED Then
                        'Cancelled from DivisionNameForm, we need to determin whether 
                        'Decrement the index by one or two.  we need to determine whether
                        'we had jumped over a process
                        If pDivision.needsBracket Then
                            Index = Index - 1
                        Else
                            ' Without a bracket, cancelling goes from page 5 back to page 3, the
                            ' pool page.
                            Index = Index - 2
                        End If
                    Else
                        'Accepted from TeamNamesForm
                        Index = Index + 1
                    End If
                    DivisionNameForm.Close()

                Case 6
                    phase2Intro = New Phase2Intro
                    phase2Intro.setFormResult(result)
                    phase2Intro.ShowDialog(ivMother)
                    If result.ivResult = FormResult.FormResultType.CANCELLED Then
                        Index = Index - 1
                    Else
                        Index = Index + 1
                    End If
                    phase2Intro.Close()

                Case 7
                    gameTimeLength = New GameLength
                    gameTimeLength.setDivision(pDivision)
                    gameTimeLength.setFormResult(result)
                    gameTimeLength.ShowDialog(ivMother)
                    If result.ivResult = FormResult.FormResultType.CANCELLED Then
                        Index = Index - 1
                    Else
                        Index = Index + 1
                    End If
                    gameTimeLength.Close()

                Case 8
                    Dim bigTimeDecide As BigTimeChoice = New BigTimeChoice
                    bigTimeDecide.setDivision(pDivision)
                    bigTimeDecide.setFormResult(result)
                    bigTimeDecide.ShowDialog(ivMother)
                    If result.ivResult = FormResult.FormResultType.CANCELLED Then
                        Index = Index - 1
                    ElseIf pDivision.getTimeAssignmentType() = Division.BracketTimeType.NO_TIME Then
                        Index = 11
                    Else
                        Index = Index + 1
                    End If
                    bigTimeDecide.Close()
                Case 9
                    ' ADVANCED_TIME shows the full timeslot form; every other type that reaches
                    ' page 9 gets the automatic timeslot form.
                    If pDivision.getTimeAssignmentType() = Division.BracketTimeType.ADVANCED_TIME Then
                        Dim timeForm As TimeslotForm = New TimeslotForm
                        timeForm.setDivision(pDivision)
                        timeForm.setFormResult(result)
                        timeForm.ShowDialog(ivMother)
                        If result.ivResult = FormResult.FormResultType.CANCELLED Then
                            Index = Index - 1
                        Else
                            Index = Index + 1
                        End If
                        timeForm.Close()
                    Else
                        'If it does not require advanced times, then it requires basic times
                        'ie.  If an interval time is given, and we want to quickly assign
                        'times for each of the divisions.
                        timeSlotter = New AutoTimeslots
                        timeSlotter.setDivision(pDivision)
                        timeSlotter.setFormResult(result)
                        timeSlotter.ShowDialog(ivMother)
                        If result.ivResult = FormResult.FormResultType.CANCELLED Then
                            Index = Index - 1
                        Else
                            Index = Index + 1
                        End If
                        timeSlotter.Close()
                    End If
                Case 10
                    phase3Intro = New Phase3Intro
                    phase3Intro.setFormResult(result)
                    phase3Intro.ShowDialog(ivMother)
                    If result.ivResult = FormResult.FormResultType.CANCELLED Then
                        Index = Index - 1
                    Else
                        Index = Index + 1
                    End If
                    phase3Intro.Close()
                Case 11
                    summeryForm = New PlacementSummery
                    summeryForm.setDivision(pDivision)
                    summeryForm.setFormResult(result)
                    summeryForm.ShowDialog(ivMother)
                    If result.ivResult = FormResult.FormResultType.CANCELLED Then
                        'If the current division does not require time assignment, loop back
                        'to the assignment type determination form
                        If pDivision.getTimeAssignmentType = Division.BracketTimeType.NO_TIME Then
                            ' For NO_TIME divisions, cancelling the summary returns to page 8,
                            ' mirroring the forward jump from 8 to 11.
                            Index = 8
                        Else
                            Index = Index - 1
                        End If
                    Else
                        ' Accepting the summary sets Index to 12, which ends the loop.
                        Index = Index + 1
                    End If
                    summeryForm.Close()
            End Select
        End While
    End Sub

    Public Sub makeMDIChild(ByVal pChild As Form)
        ' The parent must be set before Show, so the form opens inside the main window.
        pChild.MdiParent = ivMother
    End Sub

    ''' <summary>
    ''' MDI children are closed first, then the owned forms that are not MDI children, which
    ''' include every dialog added with AddOwnedForm. A child whose Closing cancels its close
    ''' (the division manager during a mode shift) stays open.
    ''' </summary>
    Private Sub closeMDIForms()
        Dim Child As Form
        ' One Try wraps both loops, so an exception from any Close skips the remaining forms and
        ' is ignored.
        Try
            For Each Child In ivMother.MdiChildren
                Child.Close()
            Next
            For Each Child In ivMother.OwnedForms
                If Not Child.IsMdiChild Then Child.Close()
            Next
        Catch ex As Exception
            'doNothing
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when the copy is registered or leased. An unregistered copy first gets the
    ''' chance to enter a key.
    ''' </summary>
    Public Function passRegisteredRestriction(Optional ByVal pPromptForKey As Boolean = True) As Boolean
        ' Created on every call, though it is shown only for a copy that is neither registered nor
        ' leased.
        Dim ReggieNow As RegisterNow = New RegisterNow
        If Not ivRegistrar.isFullyRegistered() AndAlso Not ivRegistrar.isLeased() Then
            If ivRegistrar.isTampered() Then ivRegistrar.doLockdownMessage()
            ' And evaluates both sides, so the restricted message is shown even when pPromptForKey
            ' is False. The key dialog opens only when that message returns True and prompting is
            ' allowed.
            If ivRegistrar.doRestrictedMessage() And (pPromptForKey) Then
                ReggieNow.ShowDialog(ivMother)
            End If
        End If
        ' Checked again after the dialog, so a key entered there makes the call pass.
        Return (ivRegistrar.isFullyRegistered() Or ivRegistrar.isLeased())
    End Function

    Public Property isExitingTournament() As Boolean
        Get
            Return ivExiting
        End Get
        Set(ByVal Value As Boolean)
            ivExiting = Value
        End Set
    End Property
End Class
