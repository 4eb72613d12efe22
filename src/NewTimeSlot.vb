Public Class NewTimeSlot
    Inherits System.Windows.Forms.Form

    Private ivDivision As Division
    Private ivRound As Int16

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Call this before Create is clicked, because the click handler reads the stored division and
    ''' round; it also binds the field list to the tournament's fields and preselects the first one.
    ''' </summary>
    Public Sub setDivision(ByVal pRound As Int16, ByVal pDivision As Division)

        Me.ivDivision = pDivision
        Me.ivRound = pRound

        Me.FieldList.DataSource = ivTournament.getFieldCollection
        Me.FieldList.DisplayMember = "Name"

        Me.FieldList.SelectedIndex = 0

    End Sub
    Private Sub CreateButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CreateButton.Click

        Dim localOpen As New FieldOpening
        Dim localField As Field = CType(Me.FieldList.SelectedItem, Field)


        localOpen.Field = localField
        localOpen.setDivision(ivDivision)


        ' Only the time of day is taken from the picker; the date comes from the calendar, and the
        ' close time is the open time plus the game length, so 9:00 with 1:30 closes at 10:30.
        localOpen.OpenTime = TimeValue(CStr(Me.AxDTPicker1.Value))
        localOpen.CloseTime = localOpen.OpenTime.Add(Me.ivDivision.getGameLength)

        localOpen.SlotDate = MonthCalendar1.SelectionStart()

        ' Only advanced-time divisions keep the round from setDivision, as a winners-bracket
        ' round; otherwise the opening and each of its slots get round -1 with an undefined type.
        If Me.ivDivision.getTimeAssignmentType = Division.BracketTimeType.ADVANCED_TIME Then
            localOpen.Round = ivRound
            localOpen.setRoundType(ROUND_TYPE.WINNERS_BRACKET)
        Else
            Dim localTime As TimeSlot
            localOpen.Round = -1
            localOpen.setRoundType(ROUND_TYPE.UNDEFINED)
            For Each localTime In localOpen.getTimeSlots
                localTime.setRound(-1)
                localTime.setRoundType(ROUND_TYPE.UNDEFINED)
            Next
        End If

        ' If validation fails, nothing is added and the dialog stays open for another choice.
        If validateOpening(localOpen, ivTournament.getFieldCollection, ivDivision) Then
            ivTournament.setDirty(True)
            localField.addOpening(localOpen)
            Me.Close()
        End If

    End Sub

    Private Sub CancelledButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelledButton.Click
        Me.Close()
    End Sub
End Class
