Imports System.Data.OleDb
Public Class FieldOpening

    ''' <summary>
    ''' An ID of 0 marks an opening not yet saved. persist replaces it with
    ''' FieldCollection.nextOpeningID, and FieldOpeningCollection.remove(pOpening) never matches on
    ''' it.
    ''' </summary>
    Private ivID As Short = 0
    Public Const NO_ROUND As Integer = -1

#Region " Is-a Methods "
    Public Sub setID(ByVal pID As Short)
        ivID = pID
    End Sub
    Public Function getID() As Short
        Return ivID
    End Function

    ''' <summary>
    ''' ivTimeSlots ends up referring to the same Collection as the source, so later slot changes
    ''' show in both openings. Calling getTimeSlots on the source first builds its slots if it has
    ''' none.
    ''' </summary>
    Public Sub copy(ByVal pOpening As FieldOpening)

        setID(pOpening.getID)
        OpenTime = pOpening.OpenTime
        CloseTime = pOpening.CloseTime
        SlotDate = pOpening.SlotDate
        setDivision(pOpening.getDivision)
        Round = pOpening.Round
        Field = pOpening.Field
        setRoundType(pOpening.getRoundType)
        ivTimeSlots = pOpening.getTimeSlots

    End Sub
    ''' <summary>
    ''' And binds tighter than Or here, so the test is an earlier SlotDate, or the same SlotDate
    ''' with an earlier OpenTime. CloseTime is ignored.
    ''' </summary>
    Public Function lessThan(ByVal pFieldOpening As FieldOpening) As Boolean

        lessThan = False
        If Date.Compare(SlotDate, pFieldOpening.SlotDate) < 0 Or _
        Date.Compare(SlotDate, pFieldOpening.SlotDate) = 0 And Date.Compare(OpenTime, pFieldOpening.OpenTime) < 0 Then
            lessThan = True
        End If

    End Function
    Public Function doesIntersect(ByVal pFieldOpening As FieldOpening) As Boolean

        Dim vThisBeginDate As Date
        Dim vThisEndDate As Date
        Dim vArgumentBeginDate As Date
        Dim vArgumentEndDate As Date

        ' Builds a full date and time by formatting SlotDate's date and the open or close
        ' time-of-day as text and parsing them back. Only the time part of OpenTime and CloseTime
        ' counts, and parsing follows the current culture's formats.
        vThisBeginDate = CType(Format(SlotDate, "Short Date") & " " & Format(OpenTime, "Medium Time"), Date)
        vThisEndDate = CType(Format(SlotDate, "Short Date") & " " & Format(CloseTime, "Medium Time"), Date)

        vArgumentBeginDate = CType(Format(pFieldOpening.SlotDate, "Short Date") & " " & Format(pFieldOpening.OpenTime, "Medium Time"), Date)
        vArgumentEndDate = CType(Format(pFieldOpening.SlotDate, "Short Date") & " " & Format(pFieldOpening.CloseTime, "Medium Time"), Date)

        doesIntersect = False

        ' Treats each opening as half-open [begin, end). The three tests catch this opening
        ' starting inside the other, ending inside it, or containing the other's start. Example:
        ' 10:00 to 11:00 against 11:00 to 12:00 fails all three, so back-to-back openings do not
        ' intersect.
        If vThisBeginDate.CompareTo(vArgumentBeginDate) >= 0 And vThisBeginDate.CompareTo(vArgumentEndDate) < 0 Then
            doesIntersect = True
        ElseIf vThisEndDate.CompareTo(vArgumentBeginDate) > 0 And vThisEndDate.CompareTo(vArgumentEndDate) <= 0 Then
            doesIntersect = True
        ElseIf vArgumentBeginDate.CompareTo(vThisBeginDate) >= 0 And vArgumentBeginDate.CompareTo(vThisEndDate) < 0 Then
            doesIntersect = True
        End If
    End Function
#End Region

#Region " Has-a Methods "

    Dim mvarSlotDate As Date '01-19-05                          copied property
    Public Property SlotDate() As Date
        Get
            SlotDate = mvarSlotDate
        End Get
        Set(ByVal Value As Date)
            mvarSlotDate = Value
        End Set
    End Property

    Dim ivField As Field
    Public Property Field() As Field
        Get
            Field = ivField
        End Get
        Set(ByVal Value As Field)
            ivField = Value
        End Set
    End Property
    Dim mvarCloseTime As Date '01-19-05                         copied property
    Public Property CloseTime() As Date
        Get
            CloseTime = mvarCloseTime
        End Get
        Set(ByVal Value As Date)
            mvarCloseTime = Value
        End Set
    End Property
    Dim mvarOpenTime As Date '01-19-05                         copied property
    Public Property OpenTime() As Date
        Get
            OpenTime = mvarOpenTime
        End Get
        Set(ByVal Value As Date)
            mvarOpenTime = Value
        End Set
    End Property

    ''' <summary>
    ''' Stays Nothing until getTimeSlots generates the slots, loadTimeSlots reads them, or
    ''' setTimeSlots or copy supplies them. Once set, it is never regenerated when times change.
    ''' </summary>
    Private ivTimeSlots As Collection
    Public Sub setTimeSlots(ByVal pTimes As Collection)
        ivTimeSlots = pTimes
    End Sub
    ''' <summary>
    ''' Compares by object reference, not by ID. The loop bound calls getTimeSlots, so ivTimeSlots
    ''' is built before the 1-based Item lookups.
    ''' </summary>
    Public Function hasTimeSlot(ByVal pTimeSlot As TimeSlot) As Boolean

        Dim vMarker As Short
        Dim vSlot As TimeSlot
        Dim vFound As Boolean

        vSlot = Nothing
        vFound = False
        For vMarker = 1 To getTimeSlots.Count
            vSlot = CType(ivTimeSlots.Item(vMarker), TimeSlot)
            If vSlot Is pTimeSlot Then
                vFound = True
                Exit For
            End If
        Next

        hasTimeSlot = vFound

    End Function
    ''' <summary>
    ''' An ID of 0 returns Nothing at once, so slots still carrying ID 0 are never matched by ID.
    ''' </summary>
    Public Function findTimeSlot(ByVal pID As Short) As TimeSlot

        If pID = 0 Then
            Return Nothing
        End If

        Dim vMarker As Short
        Dim vSlot As TimeSlot
        Dim vFound As Boolean

        vSlot = Nothing
        vFound = False
        For vMarker = 1 To getTimeSlots.Count
            vSlot = CType(ivTimeSlots.Item(vMarker), TimeSlot)
            If vSlot.getID = pID Then
                vFound = True
                Exit For
            End If
        Next

        If vFound Then
            Return vSlot
        Else
            Return Nothing
        End If

    End Function
    ''' <summary>
    ''' Combines SlotDate's date with OpenTime's time of day through the same text round trip as
    ''' doesIntersect. It serves as the sort key in sortByDate and as the first slot's start.
    ''' </summary>
    Public Function getOpeningDateTime() As Date
        getOpeningDateTime = CType(Format(SlotDate, "Short Date") & " " & Format(OpenTime, "Medium Time"), Date)
    End Function
    ''' <summary>
    ''' Builds the slots lazily on the first call. Each slot starts one game length after the
    ''' previous one and takes the opening's round, round type and field, but no ID. Example: from
    ''' 9:00 with 60-minute games, the slots start at 9:00 and 10:00.
    ''' </summary>
    Public Function getTimeSlots() As Collection

        Dim vSlot As TimeSlot
        Dim vDate As Date
        Dim vCount As Short

        If ivTimeSlots Is Nothing Then
            ivTimeSlots = New Collection
            vDate = getOpeningDateTime()

            For vCount = 1 To getNumberOfTimeSlots()
                vSlot = New TimeSlot
                vSlot.setTime(vDate)
                vSlot.setRound(Round)
                vSlot.setRoundType(getRoundType)
                vSlot.setField(Field)
                ' Needs ivDivision set, since both the slot spacing and getNumberOfTimeSlots read
                ' its game length.
                vDate = vDate.Add(ivDivision.getGameLength())
                ivTimeSlots.Add(vSlot)
            Next

        End If

        Return ivTimeSlots

    End Function
    ''' <summary>
    ''' Floors the open window in minutes over the game length. Example: 9:00 to 11:30 with
    ''' 60-minute games gives 150 / 60 = 2.5, so 2 slots. A CloseTime before OpenTime gives 0.
    ''' </summary>
    Public Function getNumberOfTimeSlots() As Integer

        Dim vTimeDifference As TimeSpan
        Dim vSlotLength As TimeSpan

        vTimeDifference = CloseTime.Subtract(OpenTime)
        vSlotLength = ivDivision.getGameLength()

        getNumberOfTimeSlots = CType(Int(vTimeDifference.TotalMinutes / vSlotLength.TotalMinutes), Integer)

        If getNumberOfTimeSlots < 0 Then
            getNumberOfTimeSlots = 0
        End If

    End Function


    Private ivRound As Short
    Public Property Round() As Short
        Get
            Round = ivRound
        End Get
        Set(ByVal Value As Short)
            ivRound = Value
        End Set
    End Property


    Private ivDivision As Division
    Public Sub setDivision(ByVal pDivision As Division)
        ivDivision = pDivision
    End Sub
    Public Function getDivision() As Division
        Return ivDivision
    End Function


    Private ivRoundType As ROUND_TYPE
    Public Sub setRoundType(ByVal pType As ROUND_TYPE)
        ivRoundType = pType
    End Sub
    Public Function getRoundType() As ROUND_TYPE
        Return ivRoundType
    End Function



#End Region

    Public Sub persist(ByVal pOleConnection As OleDbConnection, Optional ByRef pCounter As Short = 0)

        Dim vCommand As New OleDbCommand
        Dim vSlot As TimeSlot

        vCommand.Connection = pOleConnection
        ' The new ID is one above the highest opening ID across all fields and To Be Determined,
        ' so it must be assigned before the INSERT uses it.
        If getID() = 0 Then setID(ivTournament.getFieldCollection().nextOpeningID())

        vCommand.CommandText = "INSERT INTO FIELD_OPENINGS (ID,OpenTime,CloseTime,SlotDate,DivisionID,Round,FieldID,RoundType)"
        vCommand.CommandText &= " VALUES (" & CStr(getID()) & ",'" & Format(mvarOpenTime, "g") & "','" & Format(CloseTime, "g") _
                                & "','" & Format(mvarSlotDate, "g") & "'," & CStr(ivDivision.getID()) & "," & CStr(ivRound) _
                                & "," & CStr(ivField.ID) & "," & CStr(ivRoundType) & ")"
        vCommand.ExecuteNonQuery()

        ' Only a negative pCounter renumbers slots, and the ByRef decrement carries the next
        ' number back to the caller. Each slot is saved with this opening's ID as its
        ' FieldOpeningID.
        For Each vSlot In getTimeSlots()
            If pCounter < 0 Then
                vSlot.setID(pCounter)
                pCounter -= 1
            End If
            vSlot.persist(pOleConnection, getID())
        Next

        vCommand.Dispose()

    End Sub
    ''' <summary>
    ''' Replaces any existing slots with the rows stored for this opening's ID. The ID must
    ''' therefore already be set, as FieldOpeningCollection.load does before calling this.
    ''' </summary>
    Public Sub loadTimeSlots(ByVal pOleConnection As OleDbConnection)

        Dim vCommand As New OleDbCommand
        Dim vReader As OleDbDataReader
        Dim vSlot As TimeSlot

        vCommand.Connection = pOleConnection
        vCommand.CommandText = "SELECT * FROM TIMESLOTS WHERE FieldOpeningID = " & CStr(getID)
        vReader = vCommand.ExecuteReader
        ivTimeSlots = New Collection

        While vReader.Read
            vSlot = New TimeSlot
            vSlot.setID(CType(vReader.Item("ID"), Integer))
            ' A stored FieldID is looked up among the tournament's fields, so a slot in a To Be
            ' Determined opening can return pointing at a real field. When the lookup returns
            ' Nothing, the slot falls back to this opening's field.
            vSlot.setField(ivTournament.getFieldCollection.getByID(CType(vReader.Item("FieldID"), Short)))
            If vSlot.getField() Is Nothing Then vSlot.setField(Field)
            vSlot.setTime(CType(vReader.Item("StartTime"), Date))
            vSlot.setRound(CType(vReader.Item("Round"), Short))
            vSlot.setRoundType(CType(CType(vReader.Item("RoundType"), Integer), ROUND_TYPE))
            ivTimeSlots.Add(vSlot)
        End While
        vReader.Close()

        vCommand.Dispose()

    End Sub
End Class
