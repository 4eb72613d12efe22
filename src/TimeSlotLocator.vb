''' <summary>
''' Collects tournament time slots for a round and round type, and filters them for one division's
''' games. Each tournament-wide overload loops over every field in the tournament's field
''' collection, then over its ToBeDetermined field, and merges the per-field results. Each per-field
''' overload first reads the openings registered for the exact round and type. It then reads the
''' openings registered for -1 and UNDEFINED, keeping only the slots whose own round and type match.
''' The game-level methods pass the free slots through the division's placement constraints, and
''' PlacementResult carries each check's outcome with its deduplicated messages.
''' </summary>
Public Class TimeSlotLocator
	''' <summary>
	''' Set once by the constructor. It is passed to every getByRoundAndType call, so only openings
	''' seen through this division are searched, and it also supplies the placement constraints.
	''' </summary>
	Private ivDivision As Division
    Public Sub New(ByVal pDivision As Division)
		ivDivision = pDivision
	End Sub
	Public Function getAvailableSlots(ByVal pRound As Int16, ByVal pType As ROUND_TYPE) As Collection
		Dim lField As Field
		Dim lAvailSlots As New Collection
		Dim lNewSlots As Collection

		For Each lField In ivTournament.getFieldCollection
			lNewSlots = getAvailableSlots(lField, pRound, pType)
			UtilityFunctions.mergeCollections(lAvailSlots, lNewSlots)
		Next lField

		' The ToBeDetermined field is queried separately after the loop, so its free slots are
		' merged into the result as well.
		lNewSlots = getAvailableSlots(ivTournament.getFieldCollection.ToBeDetermined, pRound, pType)
		UtilityFunctions.mergeCollections(lAvailSlots, lNewSlots)

		Return lAvailSlots
	End Function
	'Returns a collection of all available TimeSlots for this Tournament.
	'Available TS are defined as those that have not been assigned a game,
	'that are in a FieldOpening defined for the given round and type.
	Public Function getAvailableSlots(ByVal pField As Field, ByVal pRound As Int16, ByVal pType As ROUND_TYPE) As Collection
		Dim lAvailSlots As New Collection
		Dim lOpening As FieldOpening
		Dim lSlot As TimeSlot

		' First pass: openings registered for exactly this round and type, keeping only slots not
		' yet assigned a game.
		For Each lOpening In pField.getFieldOpenings.getByRoundAndType(pRound, pType, ivDivision)
			For Each lSlot In lOpening.getTimeSlots
				If Not lSlot.isAssigned Then
					lAvailSlots.Add(lSlot)
				End If
			Next
		Next

		'TimeSlots can be defined as that will work on any series
		'and playoff round.
		'With -1 we look for these. NOTE that as of 6/12/2002 if pRound <> TS round it
		' won't appear in the list
		If Not (pRound = -1 And pType = ROUND_TYPE.UNDEFINED) Then
			' Second pass over the catch-all openings. The surrounding guard skips it when the
			' caller itself asked for -1 and UNDEFINED, because the first pass already read those
			' openings and each free slot would otherwise be added twice.
			For Each lOpening In pField.getFieldOpenings.getByRoundAndType(-1, ROUND_TYPE.UNDEFINED, ivDivision)
				For Each lSlot In lOpening.getTimeSlots
					If Not lSlot.isAssigned Then
						'Added Round-type match
						If lSlot.getRound = pRound And isSameRoundType(lSlot.getRoundType, pType) Then
							lAvailSlots.Add(lSlot)
						End If
					End If
				Next
			Next
		End If

		Return lAvailSlots
    End Function

    ' Returns a collection of all used time slots for this round and type for this Tournament.
    ' Used time slots are defined as those that have been assigned a game,
    ' that are in a FieldOpening defined for the given round and type.
    Public Function getUsedSlots(ByVal pRound As Int16, ByVal pType As ROUND_TYPE) As Collection
        Dim lField As Field
        Dim lUsedSlots As New Collection
        Dim lNewSlots As Collection

        For Each lField In ivTournament.getFieldCollection
            lNewSlots = getUsedSlots(lField, pRound, pType)
            UtilityFunctions.mergeCollections(lUsedSlots, lNewSlots)
        Next lField

        lNewSlots = getUsedSlots(ivTournament.getFieldCollection.ToBeDetermined, pRound, pType)
        UtilityFunctions.mergeCollections(lUsedSlots, lNewSlots)

        Return lUsedSlots
    End Function

    Public Function getUsedSlots(ByVal pField As Field, ByVal pRound As Int16, ByVal pType As ROUND_TYPE) As Collection
        Dim lUsedSlots As New Collection
        Dim lOpening As FieldOpening
        Dim lSlot As TimeSlot

        ' Mirror of the per-field getAvailableSlots, but keeps only slots that already have a
        ' game.
        For Each lOpening In pField.getFieldOpenings.getByRoundAndType(pRound, pType, ivDivision)
            For Each lSlot In lOpening.getTimeSlots
                If lSlot.isAssigned Then
                    lUsedSlots.Add(lSlot)
                End If
            Next
        Next

        'TimeSlots can be defined as that will work on any series
        'and playoff round.
        'With -1 we look for these. NOTE that as of 6/12/2002 if pRound <> TS round it
        ' won't appear in the list
        If Not (pRound = -1 And pType = ROUND_TYPE.UNDEFINED) Then
        For Each lOpening In pField.getFieldOpenings.getByRoundAndType(-1, ROUND_TYPE.UNDEFINED, ivDivision)
            For Each lSlot In lOpening.getTimeSlots
                If lSlot.isAssigned Then
                    'Added Round-type match
                    If lSlot.getRound = pRound And isSameRoundType(lSlot.getRoundType, pType) Then
                        lUsedSlots.Add(lSlot)
                    End If
                End If
            Next
        Next
        End If

        Return lUsedSlots
    End Function

    ' Returns a collection of all timeslots for this Tournament including those that are used for pRound and pType
    Public Function getAllSlots(ByVal pRound As Int16, ByVal pType As ROUND_TYPE) As Collection
        Dim lField As Field
        Dim lAllSlots As New Collection
        Dim lNewSlots As Collection

        For Each lField In ivTournament.getFieldCollection
            lNewSlots = getAllSlots(lField, pRound, pType)
            UtilityFunctions.mergeCollections(lAllSlots, lNewSlots)
        Next lField

        lNewSlots = getAllSlots(ivTournament.getFieldCollection.ToBeDetermined, pRound, pType)
        UtilityFunctions.mergeCollections(lAllSlots, lNewSlots)

        Return lAllSlots
    End Function

    ''' <summary>
    ''' Keeps slots whether or not they are assigned. Catch-all slots still need their own round and
    ''' type to match.
    ''' </summary>
    Public Function getAllSlots(ByVal pField As Field, ByVal pRound As Int16, ByVal pType As ROUND_TYPE) As Collection
        Dim lAllSlots As New Collection
        Dim lOpening As FieldOpening
        Dim lSlots As TimeSlot

        For Each lOpening In pField.getFieldOpenings.getByRoundAndType(pRound, pType, ivDivision)
            For Each lSlots In lOpening.getTimeSlots
                lAllSlots.Add(lSlots)
            Next
        Next


        'All fieldopenings 
        If Not (pRound = -1 And pType = ROUND_TYPE.UNDEFINED) Then
        For Each lOpening In pField.getFieldOpenings.getByRoundAndType(-1, ROUND_TYPE.UNDEFINED, ivDivision)
            For Each lSlots In lOpening.getTimeSlots
                If lSlots.getRound = pRound And isSameRoundType(lSlots.getRoundType, pType) Then
                    lAllSlots.Add(lSlots)
                End If
            Next
        Next
        End If

        Return lAllSlots
    End Function

    Public Function getAvailableSlotsForGameWithSkip(ByVal pGame As Game, ByVal pSkipSlot As TimeSlot) As Collection
        Dim lAvailSlots As New Collection
        Dim lTimeSlot As TimeSlot
        Dim lSlots As Collection

        ' The candidate slots come from the skipped slot's own round and type, so the caller
        ' passes no round or type. The candidates span every field.
        lSlots = getAvailableSlots(pSkipSlot.getRound, pSkipSlot.getRoundType)
        For Each lTimeSlot In lSlots

            ' Uses TimeSlot.Equals rather than reference identity, so any slot that compares equal
            ' to pSkipSlot is left out too.
            If Not pSkipSlot.Equals(lTimeSlot) Then
                'Passes Placement constraints unless Polite
                If ivDivision.getPlacementConstraints.withinConstraints(pGame, lTimeSlot, False).success Then
                    lAvailSlots.Add(lTimeSlot)
                End If

            End If
        Next
        Return lAvailSlots
    End Function


    '5/11/2002 changed from using lAvailSlots.Contains(lTimeSlot) which did not work since TS overrides
    'the equals method which does not play well with collections when looking for a specific object.
    'NEW LOGIC
    ' 1. get available slots
    'FOR all constraints, for each game:
    '		   if any game does not meet constraints then game is NOT available for reScheduling.
    'BUG 11/25/2003: Grid not correctly showing open times for teams w/o placement constraint: REMOVED TC LOGIC
    Public Function getAvailableSlotsForGame(ByVal pGame As Game, ByVal pRound As Int16, ByVal pType As ROUND_TYPE) As Collection
        Dim lAvailSlots As New Collection
        Dim lTimeSlot As TimeSlot
        Dim lSlots As Collection

        ' Free slots across all fields, including the catch-all openings that match this round and
        ' type.
        lSlots = getAvailableSlots(pRound, pType)
        For Each lTimeSlot In lSlots

            ' For all Constraints
            'Passes Placement constraints
            If ivDivision.getPlacementConstraints.withinConstraints(pGame, lTimeSlot, False).success Then
                lAvailSlots.Add(lTimeSlot)
            End If
        Next
        Return lAvailSlots
    End Function

    ' Returns a collection of PlacementResults for the given round and type
    Public Function getPlacementResultsForGame(ByVal pGame As Game, ByVal pRound As Int16, ByVal pType As ROUND_TYPE) As Collection
        Dim lPlaceResults As New Microsoft.VisualBasic.Collection
        Dim lPr As PlacementResult
        Dim lAvailSlots As Collection
        Dim lTs As TimeSlot

        ' This method uses the same candidate set as getAvailableSlotsForGame but keeps the
        ' outcome for every slot.
        lAvailSlots = getAvailableSlots(pRound, pType)
        For Each lTs In lAvailSlots
            lPr = ivDivision.getPlacementConstraints.withinConstraints(pGame, lTs, False)
            ' Failed results are added too. The returned collection has one PlacementResult per
            ' free slot, in the order getAvailableSlots produced them, so callers can show why a
            ' slot was rejected.
            lPlaceResults.Add(lPr)
        Next
        Return lPlaceResults

    End Function
End Class

'Object returns all messages in a collection.
Public Class PlacementResult
	''' <summary>
	''' Starts False, so a result whose success is never set counts as a failed placement.
	''' </summary>
	Private ivSuccess As Boolean = False
	''' <summary>
	''' Holds distinct message strings in the order they were first added.
	''' </summary>
	Private ivMsg As New Collection
	Private ivGame As Game
	Private ivTimeSlot As TimeSlot

    Sub New(ByVal pGame As Game, ByVal pTimeSlot As TimeSlot)
		ivGame = pGame
		ivTimeSlot = pTimeSlot
	End Sub
	Public Property success() As Boolean
		Get
			Return ivSuccess
		End Get
		Set(ByVal Value As Boolean)
			ivSuccess = Value
		End Set
	End Property

	''' <summary>
	''' Scans the whole collection with String.CompareTo and adds pMsg only if no equal string is
	''' present. For example, adding "A", "B" and then "A" leaves two messages. Each call costs time
	''' in proportion to the number of messages already held.
	''' </summary>
	Public Function addMessage(ByVal pMsg As String)
		Dim lMsg As String
		Dim lFound As Boolean = False
		For Each lMsg In ivMsg
			If lMsg.CompareTo(pMsg) = 0 Then
				lFound = True
			End If
		Next
		If Not lFound Then
			ivMsg.Add(pMsg)
		End If

	End Function
	''' <summary>
	''' Returns the internal collection itself rather than a copy, so anything the caller adds or
	''' removes changes this result and bypasses the duplicate check.
	''' </summary>
	Public Function getMessages() As Collection
		Return ivMsg
	End Function
	Public Function getGame() As Game
		Return ivGame
	End Function
	Public Function getTimeSlot() As TimeSlot
		Return ivTimeSlot
    End Function
End Class
