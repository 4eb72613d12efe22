Public Class PoolToBracketSeedBalance

  ''' <summary>
  ''' Read from the division's bracket at construction, so the pool's division must already have a
  ''' bracket by then.
  ''' </summary>
  Private ivBracketSize As Short
  ''' <summary>
  ''' A VB Collection, indexed from 1; doesViolateSameNodeRule walks it with 1-based indexes.
  ''' </summary>
  Private ivPosIndicators As Collection = New Collection
  Private ivPool As Pool
  ''' <summary>
  ''' Its parity decides which top and bottom counts isBalanced accepts.
  ''' </summary>
  Private ivNumWin As Short
  ''' <summary>
  ''' BYE counts are added to the position counts of their half.
  ''' </summary>
  Private ivTopBYEs As Short = 0
  Private ivBottomBYEs As Short = 0

  Public Sub New(ByVal pPool As Pool, ByVal pNumWin As Short)
    ivPool = pPool
    ivBracketSize = pPool.getDivision.getBracket.getSize
    ivNumWin = pNumWin
  End Sub


  Public Function getPool() As Pool
    Return ivPool
  End Function


  Public Sub addPositionIndicator(ByVal pIndicator As PoolToBracketPositionIndicator)
    ivPosIndicators.Add(pIndicator)
  End Sub


  Public Function getTopOfBracketCount() As Short
    ' Top-half positions plus top BYEs; getBottomOfBracketCount does the same for the bottom half.
    Return CType(Me.getTopBracketPositions.Count + ivTopBYEs, Short)
  End Function


  Public Function getBottomOfBracketCount() As Short
    Return CType(Me.getBottomBracketPositions.Count + ivBottomBYEs, Short)
  End Function


  Public Function getBottomBracketPositions() As Collection
    Dim lPosition As PoolToBracketPositionIndicator
    Dim lPositions As Collection = New Collection
    For Each lPosition In ivPosIndicators
      If lPosition.isTopOfBracket = False Then
        lPositions.Add(lPosition)
      End If
    Next
    Return lPositions
  End Function


  Public Function getTopBracketPositions() As Collection
    Dim lPosition As PoolToBracketPositionIndicator
    Dim lPositions As Collection = New Collection
    For Each lPosition In ivPosIndicators
      If lPosition.isTopOfBracket Then
        lPositions.Add(lPosition)
      End If
    Next
    Return lPositions
  End Function


  ''' <summary>
  ''' With an odd ivNumWin the two halves must differ by exactly one, in either direction. With an
  ''' even one they must be equal. Example: with 3, top 2 and bottom 1 is balanced but top 3 and
  ''' bottom 0 is not; with 4, only 2 and 2 is balanced.
  ''' </summary>
  Public Function isBalanced() As Boolean
    Dim lRet As Boolean
    If UtilityFunctions.isOdd(ivNumWin) Then
      If getTopOfBracketCount() > getBottomOfBracketCount() Then
        If getTopOfBracketCount() - 1 = getBottomOfBracketCount() Then
          lRet = True
        Else
          lRet = False
        End If
      ElseIf getTopOfBracketCount() = getBottomOfBracketCount() - 1 Then
        lRet = True
      Else
        lRet = False
      End If
    ElseIf getTopOfBracketCount() = getBottomOfBracketCount() Then
      lRet = True
    Else
      lRet = False
    End If
    Return lRet
  End Function


  Public Sub incrementTopBYECount()
    ivTopBYEs += 1
  End Sub


  Public Sub incrementBottomBYECount()
    ivBottomBYEs += 1
  End Sub


  Public Function isTopHeavy() As Boolean
    Dim lRet As Boolean = False
    ' Byes are included, since both counts come from the count functions.
    If getTopOfBracketCount() > getBottomOfBracketCount() Then
      lRet = True
    End If
    Return lRet
  End Function


  Public Function isBottomHeavy() As Boolean
    Dim lRet As Boolean = False
    If getTopOfBracketCount() < getBottomOfBracketCount() Then
      lRet = True
    End If
    Return lRet
  End Function


  ''' <summary>
  ''' Considers only indicators whose node sequence ID times two falls in the requested half. Among
  ''' those it picks the one whose seed is nearest pSeed; on a tie the earlier indicator wins, and
  ''' Nothing is returned if none qualify. Example: size 8 gives a top range of 1 to 4, so sequence
  ''' IDs 1 and 2, and a bottom range of 5 to 8, so IDs 3 and 4.
  ''' </summary>
  Public Function getClosestPositionBySeed(ByVal pFromTopHalfOfBracket As Boolean, ByVal pSeed As Short) As PoolToBracketPositionIndicator
    Dim lEnd, lBegin As Short
    Dim lPos As PoolToBracketPositionIndicator
    If pFromTopHalfOfBracket Then
      lBegin = 1
      ' The / operator gives a floating result, which CType rounds to a Short.
      lEnd = CType(ivBracketSize / 2, Short)
    Else
      lBegin = CType(ivBracketSize / 2 + 1, Short)
      lEnd = ivBracketSize
    End If


    Dim lMatchPos As PoolToBracketPositionIndicator = Nothing
    For Each lPos In ivPosIndicators
      If (lBegin <= lPos.BracketNode.getSequenceId() * 2 And lEnd >= lPos.BracketNode.getSequenceId() * 2) Then
        If lMatchPos Is Nothing Then
          lMatchPos = lPos
        Else
          If Math.Abs(lPos.seed - pSeed) < Math.Abs(lMatchPos.seed - pSeed) Then
            lMatchPos = lPos
          End If
        End If
      End If
    Next
    Return lMatchPos
  End Function


  ''' <summary>
  '''Determines if the same node rule is violated in the current configuration
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Function doesViolateSameNodeRule() As Boolean
    ' Compares every pair of indicators once and returns True as soon as two share a node sequence
    ' ID. With fewer than two indicators it returns False.
    Dim lCount, lCount2 As Short
    Dim lPosInd1, lPosInd2 As PoolToBracketPositionIndicator
    Dim lRet As Boolean = False
    lCount = 1
    Do While lCount <= ivPosIndicators.Count - 1 And lRet = False
      lPosInd1 = CType(ivPosIndicators.Item(lCount), PoolToBracketPositionIndicator)
      lCount2 = lCount + 1
      Do While lCount2 <= ivPosIndicators.Count And lRet = False
        lPosInd2 = CType(ivPosIndicators.Item(lCount2), PoolToBracketPositionIndicator)
        If lPosInd1.BracketNode.getSequenceId = lPosInd2.BracketNode.getSequenceId Then
          lRet = True
        End If
        lCount2 += 1
      Loop
      lCount += 1
    Loop
    Return lRet
  End Function

End Class
