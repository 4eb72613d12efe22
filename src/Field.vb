Option Strict Off
Option Explicit On

Public Class Field
 ''' <summary>
 ''' An ID of -1 marks the field as an undefined location, which isUndefinedLocation checks.
 ''' </summary>
 Private ivID As Short
 Private ivName As String
 ''' <summary>
 ''' Created with the field; getFieldOpenings hands out this same collection, so changes made
 ''' through it affect the field.
 ''' </summary>
 Private ivOpenings As New FieldOpeningCollection

 Public Sub setID(ByVal pID As Short)
  ivID = pID
 End Sub

 Public ReadOnly Property ID() As Short
  Get
   ID = ivID
  End Get
 End Property

 Public Property Name() As String
  Get
   Name = ivName
  End Get
  Set(ByVal Value As String)
   ivName = Value
  End Set
 End Property

 Public Function isUndefinedLocation() As Boolean
  isUndefinedLocation = (ivID = -1)
 End Function

 Public Sub addOpening(ByVal pOpening As FieldOpening)
  ivOpenings.add(pOpening)
 End Sub

 Public Sub removeOpening(ByVal pOpening As FieldOpening)
  ivOpenings.remove(pOpening)
 End Sub

 Public Function getFieldOpenings() As FieldOpeningCollection
  getFieldOpenings = ivOpenings
 End Function

 ''' <summary>
 ''' Drops this division's openings whose Round exceeds pRoundCeiling: with a ceiling of 3, rounds
 ''' 4 and up go while round 3 stays. Divisions are matched by getID.
 ''' </summary>
 Public Sub enforceRoundCeiling(ByVal pDivision As Division, ByVal pRoundCeiling As Short)
  Dim lvOpening As FieldOpening
  ' Matches are gathered first and removed afterwards, so ivOpenings is not modified while the
  ' For Each loop walks it.
  Dim lvRemoveColl As New Collection

  For Each lvOpening In ivOpenings
   If (lvOpening.getDivision().getID = pDivision.getID) And (lvOpening.Round > pRoundCeiling) Then
    lvRemoveColl.Add(lvOpening)
   End If
  Next

  For Each lvOpening In lvRemoveColl
   ivOpenings.remove(lvOpening)
  Next
 End Sub

 Public Sub removeFieldOpeningsByDivision(ByVal pDivision As Division)
  Dim lvOpening As FieldOpening
  Dim lvRemoveColl As New Collection

  For Each lvOpening In ivOpenings
   ' Openings with no division are removed too; OrElse keeps getID from being read on Nothing.
   If ((lvOpening.getDivision() Is Nothing) OrElse (lvOpening.getDivision().getID = pDivision.getID)) Then
    lvRemoveColl.Add(lvOpening)
   End If
  Next

  For Each lvOpening In lvRemoveColl
   ivOpenings.remove(lvOpening)
  Next
 End Sub

 Public Function hasTimeSlot(ByVal pTimeSlot As TimeSlot) As Boolean
  Dim lvCTR As Short
  Dim lvFound As Boolean
  Dim lvOpening As FieldOpening
  Dim lvTimeSlot As TimeSlot = Nothing

  lvFound = False
  lvCTR = 0
  ' Scans openings in order and stops at the first one holding the slot; an empty collection
  ' gives False.
  While (lvCTR < ivOpenings.Count) And Not lvFound
   lvOpening = ivOpenings.Item(lvCTR)
   If lvOpening.hasTimeSlot(pTimeSlot) Then lvFound = True
   lvCTR = lvCTR + 1S
  End While

  Return lvFound
 End Function

 Public Function getTimeSlotByID(ByVal pID As Short) As TimeSlot
  Dim lvCTR As Short
  Dim lvFound As Boolean
  Dim lvOpening As FieldOpening
  Dim lvTimeSlot As TimeSlot = Nothing

  lvFound = False
  lvCTR = 0
  While (lvCTR < ivOpenings.Count) And Not lvFound
   lvOpening = ivOpenings.Item(lvCTR)
   ' The first opening that finds a slot with this ID supplies the result; Nothing when none
   ' does.
   lvTimeSlot = lvOpening.findTimeSlot(pID)
   If (lvTimeSlot IsNot Nothing) Then lvFound = True
   lvCTR = lvCTR + 1S
  End While

  If lvFound Then Return lvTimeSlot
  Return Nothing
 End Function

 Public Function getFieldOpeningByTimeSlot(ByVal pTimeSlot As TimeSlot) As FieldOpening
  Dim lvCTR As Short
  Dim lvFound As Boolean
  Dim lvOpening As FieldOpening = Nothing
  Dim lvTimeSlot As TimeSlot = Nothing

  lvFound = False
  lvCTR = 0
  While (lvCTR < ivOpenings.Count) And Not lvFound
   lvOpening = ivOpenings.Item(lvCTR)
   If lvOpening.hasTimeSlot(pTimeSlot) Then lvFound = True
   lvCTR = lvCTR + 1S
  End While

  ' lvOpening still holds the last opening checked even on a miss, so it is returned only when
  ' found.
  If lvFound Then Return lvOpening
  Return Nothing
 End Function

 Public Sub deepCopy(ByVal pField As Field)
  Dim lvTimeSlot As TimeSlot
  Dim lvOrig As FieldOpening
  Dim lvCopy As FieldOpening

  Me.setID(pField.ID)
  Me.Name = pField.Name

  ' Cleared first so openings held before the call do not mix with the copied ones.
  ivOpenings.Clear()

  For Each lvOrig In pField.getFieldOpenings()
   lvCopy = New FieldOpening
   lvCopy.copy(lvOrig)
   ' Each copy, and every time slot it lists, is pointed at this field rather than at pField.
   lvCopy.Field = Me

   For Each lvTimeSlot In lvCopy.getTimeSlots()
    lvTimeSlot.setField(Me)
   Next

   ivOpenings.add(lvCopy)
  Next
 End Sub

End Class
