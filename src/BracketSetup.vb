''' <summary>
''' Wizard step that reads and changes a division's bracket. Callers must call setDivision and
''' setFormResult before showing it, because Load and Next use both fields with no null checks. The
''' caller reads ivFormResult.ivResult after the form closes.
''' </summary>
Public Class BracketSetup
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Division whose bracket settings are shown on load and built, rebuilt or adjusted on Next.
    ''' </summary>
    Private ivDivision As Division
    ''' <summary>
    ''' Result object shared with the caller; Back sets CANCELLED, Next sets ACCEPTED.
    ''' </summary>
    Private ivFormResult As FormResult

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Public Sub setFormResult(ByVal pResult As FormResult)
        ivFormResult = pResult
        ' Reset so a result left from an earlier showing is not read as this one's.
        ivFormResult.ivResult = FormResult.FormResultType.NONE
    End Sub

    Public Sub setDivision(ByVal pDivision As Division)
        ivDivision = pDivision
    End Sub

#Region "Form Control Methods"
    Private Sub BackButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BackButton.Click
        ' The division is left untouched when going back.
        ivFormResult.ivResult = FormResult.FormResultType.CANCELLED
        Me.Close()
    End Sub

    ''' <summary>
    ''' Reads the chosen options, then compares them with any existing bracket to pick one outcome:
    ''' a full rebuild, a reseed, an appearance-only change, or nothing. It then makes sure games
    ''' are assigned and that teams are seeded or the bracket is passed to the pool manager.
    ''' </summary>
    Private Sub NextButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NextButton.Click
        [Global].AppController.mousePointerToHourGlass()

        Dim vBracket As Bracket
        Dim vBracketType As BRACKET_TYPE
        Dim vRedoBracket As Boolean
        Dim vRedoSeeding As Boolean
        Dim vSeedType As SEED_TYPE

        ' Any seeding choice other than Advantage is treated as Random.
        If Me.AdvantageSeedRB.Checked Then
            vSeedType = SEED_TYPE.ADVANTAGE
        Else
            vSeedType = SEED_TYPE.RANDOM
        End If
        ' Tiered elimination is the fallback when neither single nor double is checked.
        If Me.SingleElimRB.Checked Then
            vBracketType = BRACKET_TYPE.SINGLE_ELIM
        ElseIf Me.DoubleEliminationRB.Checked Then
            vBracketType = BRACKET_TYPE.DOUBLE_ELIM
        Else
            vBracketType = BRACKET_TYPE.TIERED_ELIM
        End If
        Dim vNumberOfTeamsForBracket As Short
        ' With pools, only the teams advancing from pool play enter the bracket. For example, 12
        ' teams with pool settings sending 8 gives a bracket built for 8; without pools, all 12
        ' would be used.
        If ivDivision.hasPools() Then
            vNumberOfTeamsForBracket = ivDivision.getPoolManager().getPoolSettings().getTotalNumberOfTeamsToGoToBracket()
        Else
            vNumberOfTeamsForBracket = CShort(ivDivision.getTeamCollection().Count)
        End If

        If Not ivDivision.hasBracket() Then
            vRedoBracket = True
        Else
            vRedoBracket = False
            ' A change of bracket type always forces a rebuild.
            If vBracketType <> ivDivision.getBracket().getBracketType() Then
                vRedoBracket = True
            ElseIf vBracketType = BRACKET_TYPE.SINGLE_ELIM And ivDivision.getBracket().getBracketType() = BRACKET_TYPE.SINGLE_ELIM Then
                Dim vDesiredLevels As Short
                vDesiredLevels = 1
                If Me.Do3rdSingleCheckBox.Checked Then
                    vDesiredLevels = 2
                End If
                If ivDivision.getBracket().getNumberOfLevels() <> vDesiredLevels Then
                    vRedoBracket = True
                End If
            End If

            ' This size check runs even when a rebuild is already decided. The reseed tests below
            ' only run when the existing size matches the factory's size for the current team
            ' count.
            If ivDivision.getBracket().getSize() <> BracketFactory.getBracketSizeFor(vNumberOfTeamsForBracket) Then
                vRedoBracket = True
            Else
                vRedoSeeding = False
                ' Reseed when the seed type changed, or when the number of assigned teams differs
                ' from the number of teams entering the bracket, for example after teams were added
                ' or removed.
                If vSeedType <> ivDivision.getBracket().getSeedType() Then
                    vRedoSeeding = True
                ElseIf ivDivision.getBracket().hasAssignedTeams() Then
                    Dim vAssignCnt As Short = ivDivision.getBracket().getAssignedTeamCnt()
                    If vAssignCnt <> vNumberOfTeamsForBracket Then
                        vRedoSeeding = True
                    End If
                End If
            End If
            ' An appearance-only change is applied in place to the existing bracket, and the
            ' division is marked dirty.
            If Not vRedoSeeding And Not vRedoBracket Then
                If Me.HomeOnTopRB.Checked <> ivDivision.getBracket().drawHomeOnTop() Then
                    ivDivision.setDirty(True)
                    ivDivision.getBracket().changeAppearance(Me.HomeOnTopRB.Checked)
                End If
            End If
        End If

        If ivDivision.hasBracket() Then
            ' A rebuild discards the old bracket before a new one is generated. A reseed keeps the
            ' structure but drops team assignments and records the new seed type and appearance.
            If vRedoBracket Then
                ivDivision.removeBracket(False)
            ElseIf vRedoSeeding Then
                ivDivision.setDirty(True)
                ivDivision.getBracket().removeTeamAssignments()
                ivDivision.getBracket().setSeedType(vSeedType, Me.HomeOnTopRB.Checked)
            End If
        End If

        ' Only the single-elimination generator takes the third-place flag. Tiered generation is
        ' always given 1 as its third argument.
        If vRedoBracket Then
            ivDivision.setDirty(True)
            If vBracketType = BRACKET_TYPE.SINGLE_ELIM Then
                vBracket = BracketFactory.generateSingleElimination(vNumberOfTeamsForBracket, vSeedType, Me.Do3rdSingleCheckBox.Checked, Me.HomeOnTopRB.Checked)
            ElseIf vBracketType = BRACKET_TYPE.DOUBLE_ELIM Then
                vBracket = BracketFactory.generateDoubleElimination(vNumberOfTeamsForBracket, vSeedType, Me.HomeOnTopRB.Checked)
            Else
                vBracket = BracketFactory.generateMultiLevel(vNumberOfTeamsForBracket, vSeedType, 1, Me.HomeOnTopRB.Checked)
            End If
            ivDivision.setBracket(vBracket)
        End If
        ' Runs for both new and kept brackets, so a kept bracket that still lacks games gets them
        ' here.
        If ivDivision.getBracket().needsGamesAssigned() Then
            ivDivision.getBracket().fillNodesWithGames()
        End If

        ' Without pools, teams are placed now, but only if none are assigned yet. Random seeding
        ' shuffles the team seeds first, so seedTeams places teams in shuffled order. With pools,
        ' the bracket is handed to the pool manager instead of seeding teams here.
        If Not ivDivision.hasPools() Then
            If Not ivDivision.getBracket().hasAssignedTeams() Then
                If ivDivision.getBracket().getSeedType() = SEED_TYPE.RANDOM Then ivDivision.getTeamCollection().randomizeTeamSeeds()
                ivDivision.getBracket().seedTeams(ivDivision.getTeamCollection())
            End If
        Else
            ivDivision.getPoolManager().setBracket(ivDivision.getBracket(), False)
        End If

        ' Set only after every change above has been applied to the division.
        ivFormResult.ivResult = FormResult.FormResultType.ACCEPTED
        Me.Close()
    End Sub

    ''' <summary>
    ''' Sets which options are offered based on the team count, then copies any existing bracket's
    ''' settings into the controls. If nothing is changed, pressing Next then leads to no rebuild or
    ''' reseed.
    ''' </summary>
    Private Sub BracketSetup_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If ivDivision.hasPools Then
            Me.IntroLabel.Text = "Options After Pool Play..."
            ' With pools, the seeding controls are hidden and forced to Advantage with home on
            ' top, so Next always uses those values.
            Me.SelectSeedingGroupBox.Visible = False
            Me.AdvantageSeedRB.Checked = True
            Me.RandomSeedRB.Checked = False
            Me.HomeOnTopRB.Checked = True
            Me.SeedRepelRB.Checked = False
            ' With two or fewer teams, only plain single elimination can be chosen.
            If ivDivision.getPoolManager.getPoolSettings.getTotalNumberOfTeamsToGoToBracket <= 2 Then
                Me.DoubleEliminationRB.Enabled = False
                Me.MultilevelARB.Enabled = False
                Me.Do3rdSingleCheckBox.Enabled = False
            Else
                Me.DoubleEliminationRB.Enabled = True
                Me.MultilevelARB.Enabled = True
                Me.Do3rdSingleCheckBox.Enabled = True
            End If
        Else
            Me.IntroLabel.Text = ""
            If ivDivision.getTeamCollection.Count <= 2 Then
                Me.DoubleEliminationRB.Enabled = False
                Me.MultilevelARB.Enabled = False
                Me.Do3rdSingleCheckBox.Enabled = False
            Else
                Me.DoubleEliminationRB.Enabled = True
                Me.MultilevelARB.Enabled = True
                Me.Do3rdSingleCheckBox.Enabled = True
            End If
        End If
        If ivDivision.hasBracket() Then
            Select Case ivDivision.getBracket().getBracketType()
                Case BRACKET_TYPE.SINGLE_ELIM
                    Me.SingleElimRB.Checked = True
                    Me.DoubleEliminationRB.Checked = False
                    Me.MultilevelARB.Checked = False
                    ' More than one level means the bracket was built with a third-place game.
                    If ivDivision.getBracket().getNumberOfLevels() > 1 Then
                        Me.Do3rdSingleCheckBox.Checked = True
                    Else
                        Me.Do3rdSingleCheckBox.Checked = False
                    End If
                Case BRACKET_TYPE.DOUBLE_ELIM
                    Me.SingleElimRB.Checked = False
                    Me.DoubleEliminationRB.Checked = True
                    Me.MultilevelARB.Checked = False
                Case BRACKET_TYPE.TIERED_ELIM
                    Me.SingleElimRB.Checked = False
                    Me.DoubleEliminationRB.Checked = False
                    Me.MultilevelARB.Checked = True
            End Select
            ' With pools, the seeding and appearance controls keep the forced values set above,
            ' whatever the bracket stores.
            If Not ivDivision.hasPools Then
                If ivDivision.getBracket().getSeedType() = SEED_TYPE.ADVANTAGE Then
                    Me.AdvantageSeedRB.Checked = True
                    Me.RandomSeedRB.Checked = False
                Else
                    Me.AdvantageSeedRB.Checked = False
                    Me.RandomSeedRB.Checked = True
                End If
                If ivDivision.getBracket().drawHomeOnTop() Then
                    Me.HomeOnTopRB.Checked = True
                    Me.SeedRepelRB.Checked = False
                Else
                    Me.SeedRepelRB.Checked = True
                    Me.HomeOnTopRB.Checked = False
                End If
            End If
        End If
        [Global].AppController.mousePointerToNormal()
    End Sub
#End Region

#Region "Option Control Methods"
    ''' <summary>
    ''' Also fires from InitializeComponent, where the designer checks this button before
    ''' setDivision runs; that is why ivDivision is tested for Nothing. It also fires when Load sets
    ''' Checked, and can then override Load's enabling of the third-place box, using the division's
    ''' full team count (more than 3).
    ''' </summary>
    Private Sub SingleElimRB_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SingleElimRB.CheckedChanged
        If Me.SingleElimRB.Checked = True Then
            If ivDivision IsNot Nothing AndAlso ivDivision.getTeamCollection().Count() > 3 Then
                Me.Do3rdSingleCheckBox.Enabled = True
            Else
                Me.Do3rdSingleCheckBox.Enabled = False
            End If
            Me.ConsBracketUpDown.Enabled = False
        Else
            Me.Do3rdSingleCheckBox.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The consolation count up-down is enabled only while tiered elimination is selected.
    ''' </summary>
    Private Sub MultilevelARB_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MultilevelARB.CheckedChanged
        If Me.MultilevelARB.Checked = True Then
            Me.Do3rdSingleCheckBox.Enabled = False
            Me.ConsBracketUpDown.Enabled = True
        Else
            Me.ConsBracketUpDown.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Random seeding locks the appearance choice and forces highest seeds on top.
    ''' </summary>
    Private Sub RandomSeedRB_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RandomSeedRB.CheckedChanged
        If Me.RandomSeedRB.Checked = True Then
            Me.DrawHomeGroupBox.Enabled = False
            Me.HomeOnTopRB.Checked = True
        Else
            Me.DrawHomeGroupBox.Enabled = True
        End If
    End Sub
#End Region

End Class
