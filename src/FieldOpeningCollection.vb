Imports System.Data.OleDb
Public Class FieldOpeningCollection
    Inherits CollectionBase

#Region " Collection Methods "

    ''' <summary>
    ''' Always returns False, because the function never assigns its result.
    ''' </summary>
    Public Function add(ByVal pOpening As FieldOpening) As Boolean

        List.Add(pOpening)

    End Function
    ''' <summary>
    ''' Indexes the underlying CollectionBase list from 0, unlike the VB Collection objects returned
    ''' by the getBy methods, which start at 1.
    ''' </summary>
    Public Function Item(ByVal pIndex As Short) As FieldOpening

        Return CType(List.Item(pIndex), FieldOpening)

    End Function
    ''' <summary>
    ''' Returns 0 for an empty list, and IDs of 0 or below never raise the result. So
    ''' FieldCollection.nextOpeningID yields 1 when no opening has been saved yet.
    ''' </summary>
    Public Function getHighestOpeningID() As Integer

        Dim vOpening As FieldOpening
        Dim vHighest As Integer = 0

        For Each vOpening In List
            If vOpening.getID > vHighest Then
                vHighest = vOpening.getID
            End If
        Next

        Return vHighest
    End Function
    ''' <summary>
    ''' Calling getTimeSlots builds the slots of any opening that has none yet, so this scan can
    ''' create TimeSlot objects as a side effect. Negative slot IDs, such as those given to To Be
    ''' Determined slots on save, never raise the result.
    ''' </summary>
    Public Function getHighestTimeSlotID() As Integer

        Dim vOpening As FieldOpening
        Dim vSlot As TimeSlot
        Dim vHighest As Integer = 0

        For Each vOpening In List
            For Each vSlot In vOpening.getTimeSlots
                If vSlot.getID > vHighest Then vHighest = vSlot.getID
            Next
        Next

        Return vHighest
    End Function
    Public Sub sortByDate()  'Sorts opening by chronological order

        Dim vOpening1 As FieldOpening
        Dim vOpening2 As FieldOpening
        Dim iMarker1 As Short
        Dim iMarker2 As Short

        ' Exchange sort: after each outer pass the earliest remaining opening sits at iMarker1.
        ' Comparisons use the combined date and open time from getOpeningDateTime, and openings
        ' with equal times are not swapped.
        For iMarker1 = 0 To Count - 2
            For iMarker2 = iMarker1 + 1 To Count - 1
                vOpening1 = CType(List.Item(iMarker1), FieldOpening)
                vOpening2 = CType(List.Item(iMarker2), FieldOpening)
                If Date.Compare(vOpening1.getOpeningDateTime, vOpening2.getOpeningDateTime) > 0 Then
                    List.Item(iMarker1) = vOpening2
                    List.Item(iMarker2) = vOpening1
                End If
            Next
        Next

    End Sub
    ''' <summary>
    ''' pRoundIndex is 1-based among openings matching both round and division. Example: for
    ''' [A(div1,r1), B(div2,r1), C(div1,r1)], remove(div1, 1, 2) counts A, skips B, counts C, and
    ''' stops with vMarker at 2, so C is removed.
    ''' </summary>
    Public Overloads Sub remove(ByVal pDivision As Division, ByVal pRound As Short, ByVal pRoundIndex As Short)

        Dim vOpening As FieldOpening
        Dim vMarker As Short = 0
        Dim vCount As Short = 0

        While vMarker < List.Count And vCount < pRoundIndex
            vOpening = CType(List.Item(vMarker), FieldOpening)
            If vOpening.Round = pRound And pDivision.getID = vOpening.getDivision.getID Then
                vCount += 1
            End If
            If vCount < pRoundIndex Then
                vMarker += 1
            End If
        End While

        ' If pRoundIndex is 0 or less, the loop never runs and the item at position 0 is removed.
        ' If fewer openings match than pRoundIndex, vMarker ends at List.Count and RemoveAt throws
        ' ArgumentOutOfRangeException.
        List.RemoveAt(vMarker)

    End Sub
    Public Overloads Sub remove(ByVal pOpening As FieldOpening)

        Dim vFound As Boolean
        Dim vCurrent As FieldOpening
        Dim vMarker As Short = 0

        vFound = False
        While vMarker < List.Count And Not vFound
            vCurrent = CType(List.Item(vMarker), FieldOpening)
            ' Because of operator precedence, this reads as (ID not 0 And IDs equal) Or same
            ' object. An unsaved opening with ID 0 can therefore only be matched by reference.
            If Not pOpening.getID = 0 And pOpening.getID = vCurrent.getID _
            Or pOpening Is vCurrent Then
                vFound = True
            Else
                vMarker += 1
            End If
        End While

        If vFound Then
            'at vMarker, we are at the one we want to remove
            List.RemoveAt(vMarker)
        Else
            MsgBox("Unable to remove timeslot. Please exit the application," _
                & " reopen your schedule, and attempt this action again.")
        End If

    End Sub
#End Region

#Region " Custom Logic "

    '******************************************************
    'Purpose: Returns a collection of FieldOpening objects
    '         filtered by Division
    ' ************************************************
    ' Parameters
    '    THIS :    Type        Name           Purpose 
    '           Division      pDiv         Filter FieldOpenings for division
    ' ************************************************

    Public Function getByDivision(ByVal pDiv As Division) As Collection

        ' Returns a new 1-based VB Collection holding the same FieldOpening references, so changes
        ' to its items change the openings held here.
        Dim vCol As New Collection
        Dim vOpening As FieldOpening

        For Each vOpening In List
            If pDiv.isEqual(vOpening.getDivision) Then
                vCol.Add(vOpening)
            End If
        Next

        Return vCol

    End Function

    ' ************************************************
    ' Parameters
    '    THIS :    Type        Name           Purpose 
    '           Short          pRound      Filter FieldOpenings for round
    '           Division      pDiv         Filter FieldOpenings for division
    '
    Public Function getByRound(ByVal pRound As Short, ByVal pDiv As Division) As Collection

        Dim vCol As New Collection
        Dim vOpening As FieldOpening

        For Each vOpening In List
            If vOpening.Round = pRound And pDiv.isEqual(vOpening.getDivision) Then
                vCol.Add(vOpening)
            End If
        Next

        Return vCol

    End Function
    Public Function getByRoundAndType(ByVal pRound As Short, ByVal pType As ROUND_TYPE, ByVal pDiv As Division) As Collection

        Dim vCol As New Collection
        Dim vOpening As FieldOpening

        For Each vOpening In List
            If vOpening.Round = pRound And isSameRoundType(vOpening.getRoundType, pType) And pDiv.isEqual(vOpening.getDivision) Then
                vCol.Add(vOpening)
            End If
        Next

        Return vCol

    End Function
    ''' <summary>
    ''' For each opening of the division, an opening of type UNDEFINED adds only those of its slots
    ''' whose own round and type match, comparing the type with a plain equals. Any other opening
    ''' adds all of its slots when the opening itself matches. Example: an UNDEFINED opening whose
    ''' slots include 2 tagged with round 1 of pType adds 2. A matching typed opening from 9:00 to
    ''' 12:00 with 60-minute games adds 3.
    ''' </summary>
    Public Function countTimeSlots(ByVal pRound As Short, ByVal pType As ROUND_TYPE, ByVal pDiv As Division) As Integer

        Dim vCount As Integer = 0
        Dim vOpening As FieldOpening
        Dim vSlot As TimeSlot

        For Each vOpening In List
            If vOpening.getDivision.getID = pDiv.getID Then
                If vOpening.getRoundType = ROUND_TYPE.UNDEFINED Then 'if define w tournamnt
                    For Each vSlot In vOpening.getTimeSlots
                        If vSlot.getRoundType = pType And vSlot.getRound = pRound Then
                            vCount += 1
                        End If
                    Next
                Else
                    If vOpening.Round = pRound And isSameRoundType(vOpening.getRoundType, pType) And pDiv.isEqual(vOpening.getDivision) Then
                        vCount += vOpening.getNumberOfTimeSlots
                    End If
                End If
            End If
        Next

        Return vCount

    End Function
#End Region

    ''' <summary>
    ''' Returns True only when pOpening intersects none of the openings here, and False at the first
    ''' one that does. An opening with a positive length intersects itself, so call this before
    ''' adding pOpening.
    ''' </summary>
    Public Function checkForOverlap(ByVal pOpening As FieldOpening) As Boolean

        Dim vOpening As FieldOpening

        checkForOverlap = True

        For Each vOpening In List
            If pOpening.doesIntersect(vOpening) Then
                checkForOverlap = False
                Exit For
            End If
        Next

    End Function

    ''' <summary>
    ''' pCounter is copied per call but passed ByRef to each FieldOpening.persist, so its decrements
    ''' carry across openings. Starting at -1, an opening with 3 slots uses -1 to -3 and the next
    ''' one starts at -4. The default of 0 leaves slot IDs unchanged.
    ''' </summary>
    Public Sub persist(ByVal pOleConnection As OleDbConnection, Optional ByVal pCounter As Short = 0)

        Dim vFieldOpening As FieldOpening

        For Each vFieldOpening In List
            vFieldOpening.persist(pOleConnection, pCounter)
        Next

    End Sub
    Public Sub load(ByVal pOleConnection As OleDbConnection, ByVal pField As Field)

        Dim vCommand As New OleDbCommand
        Dim vOpening As FieldOpening
        Dim vReader As OleDbDataReader

        vCommand.Connection = pOleConnection
        vCommand.CommandText = "SELECT * FROM FIELD_OPENINGS" _
            & " WHERE FieldID = " & CStr(pField.ID)
        vReader = vCommand.ExecuteReader
        While vReader.Read
            vOpening = New FieldOpening
            vOpening.Field = pField
            vOpening.setID(CType(vReader.Item("ID"), Short))
            vOpening.OpenTime = CType(vReader.Item("OpenTime"), Date)
            vOpening.CloseTime = CType(vReader.Item("CloseTime"), Date)
            vOpening.SlotDate = CType(vReader.Item("SlotDate"), Date)
            ' The division is resolved by its stored ID through the tournament, so the divisions
            ' must be loaded before the fields.
            vOpening.setDivision(ivTournament.getDivision(CType(vReader.Item("DivisionID"), Short)))
            vOpening.Round = CType(vReader.Item("Round"), Short)
            vOpening.setRoundType(CType(CType(vReader.Item("RoundType"), Integer), ROUND_TYPE))
            add(vOpening)
        End While
        ' The reader is closed before loadTimeSlots runs its own queries, because an ADO.NET 1.1
        ' connection allows only one open DataReader at a time.
        vReader.Close()

        For Each vOpening In List
            vOpening.loadTimeSlots(pOleConnection)
        Next

        vCommand.Dispose()

    End Sub

End Class
