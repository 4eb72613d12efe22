''' <summary>
''' Collects round-robin pool settings for a division and then either rebuilds the division's pool
''' manager or gives the existing one new settings. setDivision and setFormResult must be called
''' before the form is shown, because Load reads ivDivision and the buttons write into ivFormResult.
''' On load, the choice lists are filled from the team count and then preset from any existing pool
''' settings; changing the pool or round count refreshes the explanatory labels. Next compares the
''' new settings with the current ones to choose between regenerating the pools, dropping only the
''' bracket, or just swapping in the settings, then seeds teams if none are assigned yet.
''' </summary>
Public Class PoolSetup
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The division being configured; initializeForm and every handler read it, so it must be set
    ''' before Load.
    ''' </summary>
    Private ivDivision As Division
    ''' <summary>
    ''' A result object owned by the caller; this form only writes its ivResult.
    ''' </summary>
    Private ivFormResult As FormResult

    Private Sub PoolSetup_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        initializeForm()

        [Global].AppController.mousePointerToNormal()
    End Sub

    Private Sub initializeForm()
        'populate combo boxes
        For ivCount As Short = 1 To CShort(Int(ivDivision.getTeamCollection.Count / 3))
            ' Pool choices run from 1 to the team count divided by 3 and truncated, so every pool
            ' can hold at least three teams; 14 teams gives 1 to 4. Str puts a leading space on
            ' the number, and Int parses it back on Next.
            NumPoolComboBox.Items.Add(Str(ivCount))
        Next
        NumPoolComboBox.SelectedIndex = 0

        For ivCount As Short = 1 To 5
            NumRoundComboBox.Items.Add(Str(ivCount))
        Next
        NumRoundComboBox.SelectedIndex = 0

        TieBreakComboBox.SelectedIndex = 0
        NumWinningTeamsComboBox.SelectedIndex = 0

        ' This only hides the graduation choice; NextButton_Click still reads its selected item.
        If ivDivision.needsBracket Then
            NumWinningTeamsComboBox.Visible = True
            Label3.Visible = True
        Else
            NumWinningTeamsComboBox.Visible = False
            Label3.Visible = False
        End If

        If ivDivision.getPoolManager IsNot Nothing Then
            Dim ivPoolSettings As PoolSettings = ivDivision.getPoolManager.getPoolSettings

            ' Clamps a saved pool count that no longer fits the list. With saved 5 and items 1 to
            ' 4, 5+1 > 4 selects index 3, which is 4 pools.
            If ivPoolSettings.getNumberOfPools + 1 > NumPoolComboBox.Items.Count Then
                NumPoolComboBox.SelectedIndex = NumPoolComboBox.Items.Count - 1
            Else
                NumPoolComboBox.SelectedIndex = ivPoolSettings.getNumberOfPools - 1
            End If
            ' The round items are 1 to 5 in order, so the index is rounds minus 1.
            NumRoundComboBox.SelectedIndex = ivPoolSettings.getNumberOfRounds - 1

            If ivPoolSettings.getSeedType = SEED_TYPE.ADVANTAGE Then
                AdvantageSeedRB.Checked = True
                RandomSeedRB.Checked = False
            Else
                AdvantageSeedRB.Checked = False
                RandomSeedRB.Checked = True
            End If


            ' The winner list starts at 1 when there are several pools and at 2 for a single pool,
            ' so the saved count maps to index winners-1 or winners-2. A single pool with 1 saved
            ' winner falls back to index 0, which is 2.
            If ivPoolSettings.getNumberOfPools > 1 Then
                NumWinningTeamsComboBox.SelectedIndex = ivPoolSettings.getNumberOfPoolWinners - 1
            ElseIf ivPoolSettings.getNumberOfPoolWinners > 1 Then
                NumWinningTeamsComboBox.SelectedIndex = ivPoolSettings.getNumberOfPoolWinners - 2
            Else
                NumWinningTeamsComboBox.SelectedIndex = 0
            End If

            WinPointsUpDown.Value = ivPoolSettings.PointsForWin
            LossPointsUpDown.Value = ivPoolSettings.PointsForLoss
            TiePointsUpDown.Value = ivPoolSettings.PointsForTie
            ' The style value is used directly as an index, so the item order must agree with the
            ' mapping in NextButton_Click, where index 0 is most points for.
            TieBreakComboBox.SelectedIndex = ivPoolSettings.getTieBreakerStyle
        End If
    End Sub

    ''' <summary>
    ''' Resets the result to NONE, so the caller sees NONE unless Back or Next sets it.
    ''' </summary>
    Public Sub setFormResult(ByVal pResult As FormResult)
        ivFormResult = pResult
        ivFormResult.ivResult = FormResult.FormResultType.NONE
    End Sub

    Public Sub setDivision(ByVal pDivision As Division)
        ivDivision = pDivision
    End Sub

    Private Sub BackButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BackButton.Click
        ivFormResult.ivResult = FormResult.FormResultType.CANCELLED

        Me.Close()
    End Sub

    Private Sub NextButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NextButton.Click
        Dim ivRegenerate As Boolean
        Dim ivPoolSettings As New PoolSettings

        [Global].AppController.mousePointerToHourGlass()

        ' The items are Str strings such as " 3"; Int turns them back into numbers.
        ivPoolSettings.setNumberOfPools(CShort(Int(NumPoolComboBox.SelectedItem)))
        ivPoolSettings.setNumberOfRounds(CShort(Int(NumRoundComboBox.SelectedItem)))
        ivPoolSettings.setNumberOfPoolWinners(CShort(Int(NumWinningTeamsComboBox.SelectedItem)))

        If TieBreakComboBox.SelectedIndex = 0 Then
            ivPoolSettings.setTieBreakerStyle(TIEBREAKER_TYPE.MOST_POINTS_FOR)
        Else
            ivPoolSettings.setTieBreakerStyle(TIEBREAKER_TYPE.LEAST_POINTS_AGAINST)
        End If

        If AdvantageSeedRB.Checked Then
            ivPoolSettings.setSeedType(SEED_TYPE.ADVANTAGE)
        Else
            ivPoolSettings.setSeedType(SEED_TYPE.RANDOM)
        End If

        ivPoolSettings.PointsForWin = UtilityFunctions.getTypedValue(WinPointsUpDown)
        ivPoolSettings.PointsForLoss = UtilityFunctions.getTypedValue(LossPointsUpDown)
        ivPoolSettings.PointsForTie = UtilityFunctions.getTypedValue(TiePointsUpDown)

        If ivDivision.getPoolManager IsNot Nothing Then
            Dim ivTeamCount As Short

            ivRegenerate = False

            ivTeamCount = ivDivision.getPoolManager.getTeamCount

            ' No teams are in the pools yet, so pools and bracket are dropped and built again from
            ' scratch.
            If ivTeamCount = 0 Then
                ivDivision.removePoolsAndBracket(False)

                ivRegenerate = True
            ElseIf ivDivision.getPoolManager.getPoolSettings.isDifferent(ivPoolSettings) Then
                ivDivision.setDirty(True)

                'IF WE HAVE TEAMS ASSIGNED TO POOLS AND WE CHANGE A SETTING, WE HAVE TO CHECK HOW BAD THE SETTINGS "IS"
                'THIS IS JUDGED AS: NUMBER OF POOLS IS CHANGING < INACCURATE SCHEDULES COULD RESULT
                'THIS IS ALSO JUDGED AS: NUMBER OF TEAMS IS CHANGING (EG. NUM TEAMS WAS 14 AND SETTING WAS CHANGED TO 15) < INACCURATE SCHEDULES COULD RESULT
                'IF EITHER OF THESE TWO CONDITIONS ARE MET, THEN THE POOLS WILL BE REGENERATED ACCORDING TO THE NEW SETTINGS
                'BUT IF SOME OTHER SETTING IS CHANGED, WE ONLY NEED TO LOOK AT HOW MANY POOL WINNERS (TEAMS GRADUATING TO BRACKET) IS BEING CHANGED TO
                'IF THIS IS THE CASE, THEN WE DO NOT AUTOMATICALLY REMOVE BRACKET, WE SIMPLY LEAVE IT ALL ALONE UNLESS
                '*** WE USE A DELETE BRACKET SETTING THAT UNGREADES BEING FORCED ON (EG. > 2 team division needs bracket even if no pool winners are set) ***

                If ivDivision.getPoolManager.getPoolSettings.isMajorlyDifferent(ivPoolSettings) Then
                    ivRegenerate = True

                    ivDivision.removePoolsAndBracket(False)
                ElseIf ivDivision.getPoolManager.getPoolSettings.getNumberOfPoolWinners <> ivPoolSettings.getNumberOfPoolWinners Then
                    ivDivision.removeBracket(False)
                End If
            End If
        Else
            ' No pool manager exists yet, so one is always generated.
            ivRegenerate = True
        End If

        If ivRegenerate Then
            ivDivision.setDirty(True)

            ivDivision.setPoolManager(PoolFactory.generatePoolManager(ivPoolSettings, ivDivision))
        Else
            ' If isDifferent was false, this stores equal settings and the division is not marked
            ' dirty.
            ivDivision.getPoolManager.setPoolSettings(ivPoolSettings)
        End If

        '*** CHECK TEAM ASSIGNMENT STATUS, IF NO ASSIGNMENT HAS YET TAKEN PLACE THEN INITIALIZE ***
        If Not ivDivision.getPoolManager.hasAssignedTeams Then

            'IF USER SELECTED "RANDOM" PLEASE SET THE TEAM SEEDS TO RANDOM FIRST, FOR MODEL CONSISTENCY
            If ivDivision.getPoolManager.getPoolSettings.getSeedType = SEED_TYPE.RANDOM Then
                ivDivision.getTeamCollection.randomizeTeamSeeds()
            End If

            ' Seeds only a manager with no assigned teams, for example one just regenerated, so
            ' existing assignments are never reshuffled here.
            ivDivision.getPoolManager.seedTeams(ivDivision.getTeamCollection)
        End If

        ivFormResult.ivResult = FormResult.FormResultType.ACCEPTED

        Me.Close()
    End Sub

    ''' <summary>
    ''' Winner choices run up to the largest pool size, the ceiling of teams divided by pools. For
    ''' 14 teams in 4 pools that is ceil(3.5) = 4, giving 1 to 4, and the labels read "3 to 4 teams"
    ''' and, with 1 round, "2 to 3" games.
    ''' </summary>
    Private Sub NumPoolComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumPoolComboBox.SelectedIndexChanged
        NumWinningTeamsComboBox.Items.Clear()

        Dim ivMaxWin As Short
        Dim ivMaxNumWinningTeams As Short
        Dim ivNumWinningTeamsStr As String
        Dim ivNumPoolGamesStr As String
        Dim ivInitWinCount As Short

        ' A single pool offers at least two graduating teams, which matches the index mapping in
        ' initializeForm.
        If Int(NumPoolComboBox.SelectedItem) = 1 Then
            ivInitWinCount = 2
        Else : ivInitWinCount = 1
        End If

        For ivWinCount As Short = ivInitWinCount To CShort(Math.Ceiling(CDbl(ivDivision.getTeamCollection.Count / Int(NumPoolComboBox.SelectedItem))))
            NumWinningTeamsComboBox.Items.Add(Str(ivWinCount))
        Next
        NumWinningTeamsComboBox.SelectedIndex = 0

        ivMaxNumWinningTeams = CShort(Math.Floor(CDbl(ivDivision.getTeamCollection.Count / Int(NumPoolComboBox.SelectedItem))))
        ivMaxWin = CShort(Math.Ceiling(CDbl(ivDivision.getTeamCollection.Count / Int(NumPoolComboBox.SelectedItem))))
        If ivMaxWin = ivMaxNumWinningTeams Then
            ivNumPoolGamesStr = CStr(ivMaxWin)
            ivNumWinningTeamsStr = NumRoundComboBox.SelectedItem * (ivMaxWin - 1)
        Else
            ivNumPoolGamesStr = Trim(Str(ivMaxNumWinningTeams)) & " to " & Trim(Str(ivMaxWin))
            ivNumWinningTeamsStr = Trim(Str(NumRoundComboBox.SelectedItem * (ivMaxNumWinningTeams - 1))) & " to " & Trim(Str(NumRoundComboBox.SelectedItem * (ivMaxWin - 1)))
        End If
        PoolExpLabel.Text = "each pool will contain " & ivNumPoolGamesStr & " teams."
        ' The rounds handler overwrites this label whenever the round selection changes, including
        ' during load.
        RoundExpLabel.Text = "each team will have " & ivNumWinningTeamsStr & " games during pool play."
    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter
    End Sub

    ''' <summary>
    ''' Games per team is the pool size minus 1, times the rounds, because each round a team meets
    ''' every other pool member once. SelectedIndex+1 gives the round count since the items are 1 to
    ''' 5 in order.
    ''' </summary>
    Private Sub NumRoundComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumRoundComboBox.SelectedIndexChanged

        Dim ivMinWin As Short
        Dim ivMaxWin As Short
        Dim ivNumWinningTeamsStr As String

        ' For 14 teams, 4 pools and 2 rounds this is (3-1)*2 = 4, and the next line gives (4-1)*2
        ' = 6, so the label reads "4 to 6".
        ivMinWin = CShort((Math.Floor(CDbl(ivDivision.getTeamCollection.Count / Int(NumPoolComboBox.SelectedItem))) - 1) * (NumRoundComboBox.SelectedIndex + 1))
        ivMaxWin = CShort((Math.Ceiling(CDbl(ivDivision.getTeamCollection.Count / Int(NumPoolComboBox.SelectedItem))) - 1) * (NumRoundComboBox.SelectedIndex + 1))
        If ivMaxWin = ivMinWin Then
            ivNumWinningTeamsStr = CStr(ivMaxWin)
        Else
            ivNumWinningTeamsStr = Trim(CStr(ivMinWin)) & " to " & Trim(CStr(ivMaxWin))
        End If
        RoundExpLabel.Text = "each team will have " & ivNumWinningTeamsStr & " games during pool play."
    End Sub
End Class
