''' <summary>
''' Keeps a division's time slots across all fields, including the to-be-determined field, in
''' start-time order. Placement uses it to claim undefined slots for rounds and to find slots left
''' without a game.
''' </summary>
Public Class AutoTimeSlotController
    Private ivDivision As Division
    ''' <summary>
    ''' Snapshot taken at construction; slots added or removed elsewhere are not seen until it is
    ''' rebuilt.
    ''' </summary>
    Private ivSortedTimeSlotArray As ArrayList

    Public Sub New(ByVal pDivision As Division)
        ivDivision = pDivision
        ivSortedTimeSlotArray = buildSortedTimeSlotArray(ivDivision)
    End Sub

    ''' <summary>
    ''' Removes every slot without a game, then rebuilds the snapshot so the removed slots are not
    ''' handed out again.
    ''' </summary>
    Public Sub removeUnusedSlots()
        Dim lvIndex As Short = 0
        While lvIndex < ivSortedTimeSlotArray.Count
            Dim lvTimeSlot As TimeSlot = ivSortedTimeSlotArray.Item(lvIndex)
            If Not lvTimeSlot.isAssigned Then
                UtilityFunctions.removeTimeSlot(lvTimeSlot)
            End If
            lvIndex = lvIndex + 1
        End While
        ivSortedTimeSlotArray = buildSortedTimeSlotArray(ivDivision) 'Get the array again with the slots that are left
    End Sub

    ''' <summary>
    ''' Returns the slots without a game, earliest first.
    ''' </summary>
    Public Function getUnusedSlots() As ArrayList
        Dim lvIndex As Short = 0
        Dim lvUnusedSlots As New ArrayList
        While lvIndex < ivSortedTimeSlotArray.Count
            Dim lvTimeSlot As TimeSlot = ivSortedTimeSlotArray.Item(lvIndex)
            If Not lvTimeSlot.isAssigned Then
                lvUnusedSlots.Add(lvTimeSlot)
            End If
            lvIndex = lvIndex + 1
        End While
        Return lvUnusedSlots
    End Function

    ''' <summary>
    ''' Returns unused slots to the undefined pool, with no round and an undefined type, so
    ''' defineSlotsForRound can claim them again.
    ''' </summary>
    Public Sub undefineUnusedSlots()
        For Each lvTimeSlot As TimeSlot In getUnusedSlots()
            lvTimeSlot.setRound(TimeSlot.NO_ROUND)
            lvTimeSlot.setRoundType(ROUND_TYPE.UNDEFINED)
        Next
    End Sub

    ''' <summary>
    ''' Stops at the first slot without a game.
    ''' </summary>
    Public Function hasUnusedSlots() As Boolean
        Dim lvIndex As Short
        Dim lvResult As Boolean = False

        lvIndex = 0
        While (lvIndex < ivSortedTimeSlotArray.Count) And (Not lvResult)
            Dim lvTimeSlot As TimeSlot = ivSortedTimeSlotArray.Item(lvIndex)
            If (Not lvTimeSlot.isAssigned) Then
                lvResult = True
            End If
            lvIndex = lvIndex + 1
        End While

        Return lvResult
    End Function

    Public Function hasUndefinedSlots() As Boolean
        Dim lvIndex As Short
        Dim lvResult As Boolean = False

        lvIndex = 0
        While (lvIndex < ivSortedTimeSlotArray.Count) And (Not lvResult)
            Dim lvTimeSlot As TimeSlot = ivSortedTimeSlotArray.Item(lvIndex)
            If (lvTimeSlot.getRoundType() = ROUND_TYPE.UNDEFINED) Then
                lvResult = True
            End If
            lvIndex = lvIndex + 1
        End While

        Return lvResult
    End Function

    ''' <summary>
    ''' Claims the earliest undefined slots for the given round and type, up to pNumberToDefine. If
    ''' fewer exist, all of them are claimed and no error is raised. Example: asking for 3 when
    ''' undefined slots exist only at 9:00 and 10:00 defines those 2.
    ''' </summary>
    Public Sub defineSlotsForRound(ByVal pNumberToDefine As Short, ByVal pRound As Short, ByVal pRoundType As ROUND_TYPE)
        Dim lvDefinedSlots As Short
        Dim lvIndex As Short

        'Locate undefined slots and define them for this round
        lvIndex = 0
        lvDefinedSlots = 0
        While (lvIndex < ivSortedTimeSlotArray.Count) And (lvDefinedSlots < pNumberToDefine)
            Dim lvTimeSlot As TimeSlot
            lvTimeSlot = ivSortedTimeSlotArray.Item(lvIndex)
            If (lvTimeSlot.getRoundType() = ROUND_TYPE.UNDEFINED) Then
                lvTimeSlot.setRound(pRound)
                lvTimeSlot.setRoundType(pRoundType)
                lvDefinedSlots = lvDefinedSlots + 1
            End If
            lvIndex = lvIndex + 1
        End While
    End Sub

    ''' <summary>
    ''' Gathers the division's slots from each field's openings, then from the to-be-determined
    ''' field's openings. It orders them by start time with an exchange sort that swaps only when
    ''' the earlier entry starts strictly later.
    ''' </summary>
    Private Function buildSortedTimeSlotArray(ByVal pDiv As Division) As ArrayList
        Dim lvResult As New ArrayList

        For Each lvField As Field In ivTournament.getFieldCollection
            For Each lvOpening As FieldOpening In lvField.getFieldOpenings.getByDivision(pDiv)
                For Each lvTimeSlot As TimeSlot In lvOpening.getTimeSlots
                    lvResult.Add(lvTimeSlot)
                Next
            Next
        Next

        For Each lvOpening As FieldOpening In ivTournament.getFieldCollection.ToBeDetermined.getFieldOpenings.getByDivision(pDiv)
            For Each lvTimeSlot As TimeSlot In lvOpening.getTimeSlots
                lvResult.Add(lvTimeSlot)
            Next
        Next

        Dim lvSlot As Short
        Dim lvNextSlot As Short
        For lvSlot = 0 To lvResult.Count - 2
            For lvNextSlot = lvSlot + 1 To lvResult.Count - 1
                Dim lvTimeSlot1 As TimeSlot = lvResult.Item(lvSlot)
                Dim lvTimeSlot2 As TimeSlot = lvResult.Item(lvNextSlot)
                If lvTimeSlot1.getTime > lvTimeSlot2.getTime Then
                    lvResult.Item(lvSlot) = lvTimeSlot2
                    lvResult.Item(lvNextSlot) = lvTimeSlot1
                End If
            Next
        Next
        Return lvResult
    End Function
End Class
