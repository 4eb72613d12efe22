Option Explicit On 
Module BracketSeeder
    ''' <summary>
    ''' Gives each first-round node, by sequence IDs 1 to size/2, the next two entries of the seed
    ''' order as its top and bottom seeds. For size 4 with home on top, node 1 gets seeds 1 and 4
    ''' and node 2 gets seeds 2 and 3.
    ''' </summary>
    Public Sub seedAdvantage(ByVal pBracket As Bracket)
        Dim lSeedArray() As Short = fillSeedArray(pBracket.getSize, pBracket.drawHomeOnTop())
        Dim j As Short = 0
        Dim lNode As BracketNode
            For i As Short = 1 To pBracket.getSize / 2
                lNode = pBracket.getNodeBySeqID(i)
                lNode.setTopSeedNum(lSeedArray(j))
                j += 1
                lNode.setBottomSeedNum(lSeedArray(j))
                j += 1
            Next
    End Sub

    ''' <summary>
    ''' Builds the seed order recursively. The half-size order fills the even slots, then seeds
    ''' size/2+1 to size each take the free odd slot whose even-slot partner gives the smallest
    ''' difference. For size 4, [1,2] becomes 1,_,2,_; seed 3 pairs with 2 (difference 1), and seed
    ''' 4 takes the slot left over, giving 1,4,2,3.
    ''' </summary>
    Private Function fillSeedArray(ByVal pSize As Short, ByVal pHomeOnTop As Boolean) As Short()

        Dim lArray(pSize) As Short
        Dim lOpponentArray() As Short
        Dim lArrayPointer As Short = 0
        Dim lIndex As Short
        Dim lOpponentArray2(pSize / 2) As Short
        Dim lHighestDiff As Short = 0
        Dim lHighestStart As Short = 0

        If pSize = 2 Then
            lArray(0) = 1 : lArray(1) = 2
        Else
            lOpponentArray = fillSeedArray(pSize / 2, pHomeOnTop)
            For lIndex = 0 To pSize / 2 - 1
                lArray(lIndex * 2) = lOpponentArray(lIndex)
            Next

            For i As Short = 1 To pSize / 2
                lOpponentArray2(i - 1) = i + pSize / 2
            Next

            For i As Short = 1 To pSize / 2
                lHighestDiff = 9999
                lHighestStart = 0
                For lIndex = 1 To pSize - 1 Step 2
                    If lArray(lIndex) = 0 Then
                        If lOpponentArray2(i - 1) - lArray(lIndex - 1) < lHighestDiff Then
                            lHighestDiff = lOpponentArray2(i - 1) - lArray(lIndex - 1)
                            lHighestStart = lIndex
                        End If
                    End If
                Next
                lArray(lHighestStart) = lOpponentArray2(i - 1)
            Next
        End If
        ' Arrays are reference types, so the swaps land in the array that is returned.
        If Not pHomeOnTop Then
            doBinaryRepel(lArray, pSize)
        End If
        Return lArray
    End Function

    ''' <summary>
    ''' Swaps every second pair that is in ascending order, which alternates which seed is on top;
    ''' for example, 1,4,2,3 becomes 1,4,3,2.
    ''' </summary>
    Private Sub doBinaryRepel(ByVal pArray() As Short, ByVal pSize As Short)
        Dim i As Short
        Dim lHold As Short
        Dim lToggle As Boolean = True
        For i = 0 To pSize - 1 Step 2
            If pArray(i) < pArray(i + 1) Then
                If Not lToggle Then
                    lHold = pArray(i + 1)
                    pArray(i + 1) = pArray(i)
                    pArray(i) = lHold
                End If
            End If
            lToggle = Not lToggle
        Next
    End Sub

End Module
