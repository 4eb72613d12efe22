Public Class DivisionSetup

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call

	End Sub

	''' <summary>
	''' The division being edited. setDivision must be called before the form is shown, because
	''' the Load handler and Next read it without a null check.
	''' </summary>
	Private ivDivision As Division
	''' <summary>
	''' Shared result the caller reads after the form closes. Next sets it to ACCEPTED, Back
	''' sets it to CANCELLED, and it otherwise stays NONE.
	''' </summary>
	Private ivFormResult As FormResult

	''' <summary>
	''' Resets the result, so a form closed any other way reports neither accepted nor
	''' cancelled.
	''' </summary>
	Public Sub setFormResult(ByVal pResult As FormResult)
		ivFormResult = pResult
		ivFormResult.ivResult = FormResult.FormResultType.NONE
	End Sub

	Public Sub setDivision(ByVal pDivision As Division)
		ivDivision = pDivision
	End Sub

	''' <summary>
	''' Nothing is changed unless the name passes isLegalDivName. On success, the form closes
	''' with the hourglass pointer still showing.
	''' </summary>
	Private Sub NextButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NextButton.Click
		If isLegalDivName(DivNameTextBox.Text) Then
			AppController.mousePointerToHourGlass()
			ivDivision.Name() = DivNameTextBox.Text
			Dim vResizeToHydra As Boolean = False
			If (Not ivDivision.hasPools) And (PoolRadioBt.Checked Or PoolOnlyRB.Checked) Then
				'--- switching to pool play, so set dirty flag ---
				ivDivision.setDirty(True)
				'--- but if changing from "bracket only", there is no need to remake -- just 
				'    create pools and assign teams to them ---
				If ivDivision.hasBracket Or ivDivision.hasPools Then vResizeToHydra = True
			ElseIf ivDivision.hasBracket And PoolOnlyRB.Checked Then
				' Switching from a bracket format to Pool Play alone also clears the existing
				' structures.
				vResizeToHydra = True
			End If

			Dim vTeams As TeamCollection = ivDivision.getTeamCollection
			' A division with no teams gets a new collection at the chosen count, so there is
			' nothing to clear.
			If (vTeams Is Nothing) Then
				vTeams = New TeamCollection(ivDivision)
				vTeams.addNewTeams(Convert.ToInt16(UtilityFunctions.getTypedValue(TeamCntUpDown)))
				ivDivision.setTeamCollection(vTeams)
			Else
				'--- only resize to Hydra if teams are added ---
				If vTeams.resizeTo(Convert.ToInt16(UtilityFunctions.getTypedValue(TeamCntUpDown))) And Not vResizeToHydra Then
					' Reached only when resizeTo returns True and no clearing is scheduled
					' yet. A bracket survives only if its size still equals what
					' BracketFactory gives for the new count.
					If ivDivision.hasPools Then
						vResizeToHydra = True
					ElseIf ivDivision.hasBracket Then
						'-- added checks here so as not to destroy brackets if we don't have to. -- 10/27/03
						If (ivDivision.getBracket().getSize() <> BracketFactory.getBracketSizeFor(CShort(vTeams.Count))) Then
							'--- new size isn't the same -- remove bracket ---
							ivDivision.removeBracket(False)
						Else
							'--- new size is same, so remove team assignments just in case clincher games need to be
							'    reassigned ---
							ivDivision.getBracket().removeTeamAssignments()
						End If
					End If
				End If
			End If

			' One call clears pools and bracket for every case that set vResizeToHydra above.
			If vResizeToHydra Then ivDivision.removePoolsAndBracket(False)

			' Pool && Bracket sets both flags, Pool Play sets only hasPools, and Bracket sets
			' only needsBracket.
			ivDivision.setHasPools(PoolRadioBt.Checked Or PoolOnlyRB.Checked)
			ivDivision.setNeedsBracket(PoolRadioBt.Checked Or BracketRadioBt.Checked)
			ivFormResult.ivResult = FormResult.FormResultType.ACCEPTED
			Me.Close()

		End If
	End Sub

	''' <summary>
	''' Case-insensitive, untrimmed match, so "Open" clashes with "OPEN" but not with " Open".
	''' The edited division is skipped, so it may keep its own name.
	''' </summary>
	Private Function isLegalDivName(ByVal pName As String)
		Dim vLegal As Boolean = True
		If Trim(pName) = "" Then
			vLegal = False
			MsgBox("Please enter a division name.")
		Else
			For Each vDiv As Division In ivTournament.getDivisions
				If (Not vDiv.isEqual(ivDivision)) Then
					If UCase(pName) = UCase(vDiv.Name) Then vLegal = False
				End If
			Next
			If Not vLegal Then MsgBox("You already have a division with that name. Each division must have a unique name.")
		End If
		Return vLegal
	End Function

	Private Sub DivisionSetup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

		DivNameTextBox.Text = ivDivision.Name
		' Maps the flags back to one radio button, mirroring the mapping in NextButton_Click.
		If ivDivision.hasPools Then
			If ivDivision.needsBracket Then
				BracketRadioBt.Checked = False
				PoolOnlyRB.Checked = False
				PoolRadioBt.Checked = True
			Else
				BracketRadioBt.Checked = False
				PoolRadioBt.Checked = False
				PoolOnlyRB.Checked = True
			End If
		Else
			PoolRadioBt.Checked = False
			PoolOnlyRB.Checked = False
			BracketRadioBt.Checked = True
		End If
		' The minimum is set from the checked format before the stored team count is copied
		' in.
		setTeamMinimum()
		If Not ivDivision.getTeamCollection Is Nothing Then TeamCntUpDown.Value = ivDivision.getTeamCollection.Count
		' Resets the pointer that NextButton_Click leaves as an hourglass.
		AppController.mousePointerToNormal()

	End Sub

	Private Sub BackButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackButton.Click
		ivFormResult.ivResult = FormResult.FormResultType.CANCELLED
		Me.Close()
	End Sub

	''' <summary>
	''' CheckedChanged fires when this button is both checked and unchecked, so every format
	''' change re-applies the minimum.
	''' </summary>
	Private Sub BracketRadioBt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BracketRadioBt.CheckedChanged
		setTeamMinimum()
	End Sub

	Private Sub setTeamMinimum()
		'--- if brackets only, minimum is two, otherwise, minimum is three teams due to having to have three games in pool play ---
		If BracketRadioBt.Checked Then
			TeamCntUpDown.Minimum = 2
		Else
			' Example: a 2-team bracket becomes 3 teams when a pool format is chosen. Going
			' back to Bracket never lowers the value.
			If TeamCntUpDown.Value < 3 Then TeamCntUpDown.Value = 3
			TeamCntUpDown.Minimum = 3
		End If
	End Sub

End Class
