Imports System.Data.OleDb
Public Class FieldCollection
    Inherits CollectionBase

    'BackingFields
    Private ivFieldType As String = "Playing Area"
    ''' <summary>
    ''' The To Be Determined field is held outside List. Every method that walks List therefore
    ''' handles it separately, and the ID -1 set in New is what load uses to recognise it.
    ''' </summary>
    Private ivToBeDetermined As Field = New Field

    Public Sub New()
        ivToBeDetermined.setID(-1)
        ivToBeDetermined.Name = "To Be Determined"
    End Sub

#Region " Accessors "

    Public Function getFieldType() As String
        Return ivFieldType
    End Function
    Public Function setFieldType(ByVal pType As String) As String
        ivFieldType = pType
    End Function

    Public Function ToBeDetermined() As Field
        Return ivToBeDetermined
    End Function
    ''' <summary>
    ''' For this division's openings on the To Be Determined field, points every slot that names a
    ''' real field (ID not -1) back at To Be Determined. Returns True if any slot changed.
    ''' </summary>
    Public Function resetToBeDeterminedTimeSlots(ByVal pDivision As Division) As Boolean

        Dim vOpening As FieldOpening
        Dim vSlot As TimeSlot
        Dim vChange As Boolean = False

        For Each vOpening In ivToBeDetermined.getFieldOpenings()
            If vOpening.getDivision().getID() = pDivision.getID() Then
                For Each vSlot In vOpening.getTimeSlots()
                    If vSlot.getField().ID <> -1 Then
                        vChange = True
                        vSlot.setField(ivToBeDetermined)
                    End If
                Next
            End If
        Next

        Return vChange

    End Function
#End Region

#Region " Custom Logic "
    ''' <summary>
    ''' Scans every field and To Be Determined on each call. Example: highest IDs 4 and 7 on two
    ''' fields and 2 on To Be Determined give 8, and with no saved openings the result is 1.
    ''' </summary>
    Public Function nextOpeningID() As Integer

        Dim vField As Field
        Dim vHigh As Integer = 0
        Dim vHighField As Integer = 0

        For Each vField In List
            vHighField = vField.getFieldOpenings.getHighestOpeningID
            If vHighField > vHigh Then vHigh = vHighField
        Next
        vHighField = ivToBeDetermined.getFieldOpenings.getHighestOpeningID
        If vHighField > vHigh Then vHigh = vHighField
        Return vHigh + 1

    End Function
    ''' <summary>
    ''' Negative IDs given to To Be Determined slots on save never raise the maximum, so the result
    ''' is at least 1.
    ''' </summary>
    Public Function nextSlotID() As Integer

        Dim vField As Field
        Dim vHigh As Integer = 0
        Dim vHighField As Integer = 0

        For Each vField In List
            vHighField = vField.getFieldOpenings.getHighestTimeSlotID
            If vHighField > vHigh Then vHigh = vHighField
        Next
        vHighField = ivToBeDetermined.getFieldOpenings.getHighestTimeSlotID
        If vHighField > vHigh Then vHigh = vHighField
        Return vHigh + 1

    End Function
    ''' <summary>
    ''' Matches by object reference through Field.hasTimeSlot. To Be Determined is checked first,
    ''' then the fields in list order until one holds the slot.
    ''' </summary>
    Public Function hasTimeSlotByID(ByVal pTimeSlot As TimeSlot) As Boolean

        Dim vMarker As Short
        Dim vField As Field
        Dim vSlot As TimeSlot
        Dim vFound As Boolean

        vSlot = Nothing
        vFound = False

        If ToBeDetermined().hasTimeSlot(pTimeSlot) Then
            vFound = True
        End If

        While vMarker < List.Count And Not vFound
            vField = CType(List.Item(vMarker), Field)
            If vField.hasTimeSlot(pTimeSlot) Then
                vFound = True
            End If
            vMarker += 1
        End While

        hasTimeSlotByID = vFound

    End Function
    Public Function getTimeSlotByID(ByVal pID As Short) As TimeSlot

        Dim vMarker As Short
        Dim vField As Field
        Dim vSlot As TimeSlot
        Dim vFound As Boolean

        vSlot = Nothing
        vFound = False

        ' To Be Determined is searched first, and the first field returning a slot wins, so
        ' duplicate IDs resolve to the earliest match in that order.
        vSlot = ToBeDetermined().getTimeSlotByID(pID)
        If Not vSlot Is Nothing Then
            vFound = True
        End If

        While vMarker < List.Count And Not vFound
            vField = CType(List.Item(vMarker), Field)
            vSlot = vField.getTimeSlotByID(pID)
            If Not vSlot Is Nothing Then
                vFound = True
            End If
            vMarker += 1
        End While

        If vFound Then
            getTimeSlotByID = vSlot
        Else
            getTimeSlotByID = Nothing
        End If

    End Function
    Public Function findFieldOpening(ByVal pTimeSlot As TimeSlot) As FieldOpening

        Dim vMarker As Short
        Dim vField As Field
        Dim vOpening As FieldOpening
        Dim vFound As Boolean

        vOpening = Nothing
        vFound = False

        ' Uses the same search order as getTimeSlotByID, with To Be Determined first, and returns
        ' Nothing when no opening holds the slot.
        vOpening = ToBeDetermined().getFieldOpeningByTimeSlot(pTimeSlot)
        If Not vOpening Is Nothing Then
            vFound = True
        End If
        While vMarker < List.Count And Not vFound
            vField = CType(List.Item(vMarker), Field)
            vOpening = vField.getFieldOpeningByTimeSlot(pTimeSlot)
            If Not vOpening Is Nothing Then
                vFound = True
            End If
            vMarker += 1
        End While

        If vFound Then
            findFieldOpening = vOpening
        Else
            findFieldOpening = Nothing
        End If

    End Function
#End Region

#Region " Collection: This is where the Fieldss are added "

    'methods
    Public Sub addNewFields(ByVal pCount As Short)

        Dim iMarker As Short
        Dim vField As Field

        If pCount < 1 Then Exit Sub
        ' For evaluates its bounds once, so the loop runs pCount times even though List grows
        ' inside it. Each new field takes the lowest unused positive ID. Example: with fields 1
        ' and 3 present, adding two gives IDs 2 and 4, named from ivFieldType such as "Playing
        ' Area 2".
        For iMarker = List.Count + 1 To List.Count + pCount
            vField = New Field
            vField.setID(getNextAvailableFieldID())
            vField.Name = ivFieldType & " " & CStr(vField.ID)
            List.Add(vField)
        Next

    End Sub
    Public Function item(ByVal pIndex As Short) As Field

        item = CType(List.Item(pIndex), Field)

    End Function
    ''' <summary>
    ''' Linear search over List only, so ID -1 (To Be Determined) is never found here. vField keeps
    ''' the match because the loop exits right after it.
    ''' </summary>
    Public Function getByID(ByVal pID As Short) As Field

        Dim vMarker As Short = 0
        Dim vField As Field
        Dim vFound As Boolean = False

        While vMarker < List.Count And Not vFound
            vField = CType(List.Item(vMarker), Field)
            If pID = vField.ID Then
                vFound = True
            End If
            vMarker += 1
        End While

        If vFound Then
            getByID = vField
        Else
            getByID = Nothing
        End If

    End Function

#Region " Custom Logic "
    Public Sub addNew(ByVal pField As Field)

        pField.setID(getNextAvailableFieldID)

        List.Add(pField)

    End Sub

    ''' <summary>
    ''' Counts up from 1 until getByID finds nothing. Example: with IDs 1, 2 and 4 in use it returns
    ''' 3.
    ''' </summary>
    Private Function getNextAvailableFieldID() As Short

        Dim vFound As Boolean = False
        Dim vCounter As Short = 1

        While Not vFound
            vFound = (getByID(vCounter) Is Nothing)
            If Not vFound Then vCounter += 1
        End While

        Return vCounter

    End Function
    ''' <summary>
    ''' Keeps the field's own ID, unlike addNew, so duplicate IDs are not checked. load relies on
    ''' this to keep stored IDs.
    ''' </summary>
    Public Sub addExisting(ByVal pField As Field)

        List.Add(pField)

    End Sub

    Public Sub trimFieldOpenings(ByVal pDivision As Division)

        Dim vField As Field
        Dim vDefault As Short

        ' The round ceiling is bracket rounds plus pool rounds, and stays 0 when the division has
        ' neither. Example: a 3-round bracket with 2 pool rounds gives 5. It is applied to every
        ' field and to To Be Determined.
        If pDivision.hasBracket() Then
            vDefault = pDivision.getBracket().getNumRounds()
        End If

        If pDivision.hasPools() AndAlso Not pDivision.getPoolManager Is Nothing Then
            vDefault += pDivision.getPoolManager.getPoolSettings.getNumberOfRounds()
        End If

        For Each vField In List
            vField.enforceRoundCeiling(pDivision, vDefault)
        Next
        ivToBeDetermined.enforceRoundCeiling(pDivision, vDefault)
    End Sub
    Public Sub removeAllFieldTimeByDivision(ByVal pDivision As Division)

        Dim vField As Field

        For Each vField In List
            vField.removeFieldOpeningsByDivision(pDivision)
        Next
        ivToBeDetermined.removeFieldOpeningsByDivision(pDivision)

    End Sub
    ''' <summary>
    ''' True if the field has openings of any division.
    ''' </summary>
    Public Function isFieldUsed(ByVal pField As Field) As Boolean
        Return pField.getFieldOpenings.Count > 0
    End Function

#End Region

#End Region

    Public Sub persist(ByVal pOleConnection As OleDbConnection)

        Dim vField As Field
        Dim vCommand As New OleDbCommand
        Dim vCounter As Integer

        vCommand.Connection = pOleConnection
        For Each vField In List
            vCommand.CommandText = "INSERT INTO FIELDS (ID,Name)"
            vCommand.CommandText &= " VALUES (" & CStr(vField.ID) & ", '" _
                & prepareForDB(vField.Name) & "')"
            vCommand.ExecuteNonQuery()
            ' Each field's openings are saved with the default counter 0, so their slots keep the
            ' IDs they already have.
            vField.getFieldOpenings.persist(pOleConnection)
        Next

        vField = ToBeDetermined()
        vCommand.CommandText = "INSERT INTO FIELDS (ID,Name)"
        vCommand.CommandText &= " VALUES (" & CStr(vField.ID) & ", '" _
            & prepareForDB(vField.Name) & "')"
        vCommand.ExecuteNonQuery()
        ' Starting the counter at -1 gives To Be Determined slots the IDs -1, -2 and so on. These
        ' never clash with real fields' positive slot IDs, and nextSlotID ignores them.
        vCounter = 0
        vCounter -= 1
        vField.getFieldOpenings.persist(pOleConnection, vCounter)

        vCommand.Dispose()

    End Sub
    Public Sub load(ByVal pOleConnection As OleDbConnection)

        Dim vCommand As New OleDbCommand
        Dim vReader As OleDbDataReader
        Dim vField As Field

        vCommand.Connection = pOleConnection
        vCommand.CommandText = "SELECT * FROM FIELDS"
        vReader = vCommand.ExecuteReader
        While vReader.Read
            vField = New Field
            vField.setID(CType(vReader.Item("ID"), Short))
            vField.Name = CType(vReader.Item("Name").Trim, String)
            ' A stored row with ID -1 replaces the To Be Determined instance made in New, so the
            ' name comes from the database. All other rows are appended with their stored IDs.
            If vField.ID = -1 Then
                ivToBeDetermined = vField
            Else
                addExisting(vField)
            End If
        End While
        vReader.Close()

        ' Runs after the fields reader is closed, since the connection allows only one open
        ' reader. All fields are in List before any opening's slots look up fields by ID.
        For Each vField In List
            vField.getFieldOpenings.load(pOleConnection, vField)
        Next
        ivToBeDetermined.getFieldOpenings.load(pOleConnection, ivToBeDetermined)

        vCommand.Dispose()

    End Sub

End Class
