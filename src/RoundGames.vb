Public Class RoundGames : Inherits CollectionBase

  ''' <summary>
  ''' RoundGamesCollection uses the round number together with RoundType to decide which entry an
  ''' added RoundGames merges into.
  ''' </summary>
  Private ivRound As Short
  Private ivRoundType As ROUND_TYPE
  Private ivDivision As Division


  Public Sub New(ByVal pDivision As Division)
    ivDivision = pDivision
  End Sub


  Public Property RoundNumber() As Short
    Get
      Return ivRound
    End Get
    Set(ByVal pValue As Short)
      ivRound = pValue
    End Set
  End Property


  Public Property RoundType() As ROUND_TYPE
    Get
      Return ivRoundType
    End Get
    Set(ByVal pVal As ROUND_TYPE)
      ivRoundType = pVal
    End Set
  End Property


  Public Sub add(ByVal pGame As Game)
    Me.List.Add(pGame)
  End Sub


  Public Function item(ByVal pIndex As Short) As Object
    Return List.Item(pIndex)
  End Function


  ''' <summary>
  ''' Appends each game of pRoundGames whose ID is not already present, keeping the existing order.
  ''' A game ID repeated inside pRoundGames is added once. Example: this holds 5 and 6, pRoundGames
  ''' holds 6, 7 and 7, giving 5, 6 and 7.
  ''' </summary>
  Public Sub copyGames(ByVal pRoundGames As RoundGames)
    Dim lGame As Game
    For Each lGame In pRoundGames
      If hasGame(lGame) = False Then
        Me.add(lGame)
      End If
    Next
  End Sub


  Public Function getDivision() As Division
    Return ivDivision
  End Function


  Public Function numberOfUnscheduledGames() As Short
    Dim lGame As Game
    Dim lNumUnscheduled As Short = 0
    For Each lGame In Me.List
      If lGame.isScheduled = False Then
        lNumUnscheduled += 1
      End If
    Next
    Return lNumUnscheduled
  End Function


  Public Sub sortByDate()
    'Need to have earliest game first.
    Dim lCount1, lCount2, lCount3 As Short
    ' Exchange sort: each position is compared with every later one. A swap happens when the later
    ' game has a time slot and the current one has none or a later time. Unscheduled games end up
    ' after all scheduled ones, and equal times are not swapped. Example: none, 9:00, 8:00 becomes
    ' 8:00, 9:00, none.
    For lCount1 = 0 To Me.Count - 2
      For lCount2 = lCount1 + 1 To Me.Count - 1
        Dim lGame As Game = Me.List.Item(lCount1)
        Dim lGame2 As Game = Me.List.Item(lCount2)
        If lGame2.getTimeSlot IsNot Nothing Then
          If lGame.getTimeSlot Is Nothing OrElse DateTime.Compare(lGame.getTimeSlot.getTime, lGame2.getTimeSlot.getTime) > 0 Then
            Me.List.Item(lCount1) = lGame2
            Me.List.Item(lCount2) = lGame
          End If
        End If
      Next
    Next
  End Sub


  Public Function hasUnscheduledGames() As Boolean
    Dim lRet As Boolean = False
    Dim lIndex As Short = 0
    ' Stops at the first game that has no time slot.
    Do While lIndex < Me.Count And lRet = False
      Dim lGame As Game = Me.item(lIndex)
      If lGame.isScheduled = False Then
        lRet = True
      End If
      lIndex += 1
    Loop
    Return lRet
  End Function


  Private Function hasGame(ByVal pGame As Game) As Boolean
    Dim lFound As Boolean = False
    Dim lGame As Game
    ' Compares by game ID, not by reference, and scans the whole list.
    For Each lGame In Me.List
      If lGame.getID = pGame.getID Then
        lFound = True
      End If
    Next
    Return lFound
  End Function

End Class
