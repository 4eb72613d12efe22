Option Explicit On
''' <summary>
''' Every method works only on its arguments and the Bracket it builds. Each public generator starts
''' from buildNodeStructure and then adds lower levels on top of that winners' structure.
''' </summary>
Module BracketFactory

    ''' <summary>
    ''' Determines the amount of rounds are required to organize a double/single elimination bracket
    ''' that seeds at least <paramref name="pNumTeams"/>
    ''' </summary>
    ''' <param name="pNumTeams">The amount of seeding slots in the bracket.</param>
    Public Function getRequiredRoundsFor(ByVal pNumTeams As Short) As Short
        ' Doubles the bracket size until it reaches pNumTeams and counts the doublings. For
        ' example, 5 teams gives sizes 2, 4, 8 and returns 3. Any count of 2 or less, including
        ' zero or negative, returns 1.
        Dim roundsRequired As Short = 1
        Dim bracketSize As Short = 2
        ' For more than 16384 teams, 2^15 does not fit in a Short, so CShort throws an
        ' OverflowException.
        While bracketSize < pNumTeams
            roundsRequired += 1
            bracketSize = CShort(Math.Pow(2, roundsRequired))
        End While
        Return roundsRequired
    End Function

    ''' <summary>
    ''' Determines the smallest number of slots that a bracket should have
    ''' for a specified number of teams
    ''' </summary>
    ''' <param name="pNumTeams">The amount of teams in the bracket</param>
    ''' <returns>The size of the bracket that can support <paramref name="pNumTeams"/></returns>
    Public Function getBracketSizeFor(ByVal pNumTeams As Short) As Short

        ' nodesRequired starts at 0, so the first pass only recomputes 2^1 = 2. For 5 teams the
        ' sizes run 2, 2, 4, 8, and the result is 8. The result always equals 2 raised to
        ' getRequiredRoundsFor(pNumTeams).
        Dim nodesRequired As Short
        Dim bracketSize As Short = 2

        While bracketSize < pNumTeams
            nodesRequired += 1
            bracketSize = CShort(Math.Pow(2, nodesRequired))
        End While

        Return bracketSize
    End Function

    ''' <summary>
    ''' Creates the basic node structure necessary for all forms of winner's bracket. Once created, the node
    ''' structure can be built upon to fit the needs of the bracket being produced. Even order/sequence IDs are
    ''' set for each node, and the links are established.
    ''' </summary>
    ''' <param name="pNumTeams">The number of teams that the tournament bracket will service</param>
    ''' <returns>A bracket with the essential node structure for a bracket that services <paramref name="pNumteams"/></returns>
    Private Function buildNodeStructure(ByVal pNumTeams As Short) As Bracket
        Dim bracketToReturn As New Bracket
        Dim existingNodes As New ArrayList

        Dim newNode As BracketNode
        Dim numRounds As Short
        Dim bracketSize As Short = getBracketSizeFor(pNumTeams)
        Dim nodesPerRound As Short
        Dim nodeCount As Short

        ' Comes from the same doubling as bracketSize, so round r below gets exactly bracketSize /
        ' 2^r nodes and the last round has one.
        numRounds = getRequiredRoundsFor(pNumTeams)

        bracketToReturn.setSize(bracketSize)
        bracketToReturn.setNumRounds(numRounds)

        ' Nodes are created round by round: 8 teams give 4, 2 and 1 nodes, 7 in all. Because of
        ' this order, tieInNode always finds the whole previous round already in existingNodes.
        For roundCount As Short = 1 To numRounds
            nodesPerRound = CShort(bracketSize / Math.Pow(2, roundCount))
            For nodeCount = 1 To nodesPerRound
                newNode = New BracketNode
                newNode.setRound(roundCount)
                newNode.setLevelID(1)
                ' Appends the node to existingNodes and gives it sequence IDs 1..N in creation
                ' order, so round-1 nodes get the lowest IDs.
                tieInNode(newNode, existingNodes)
            Next
        Next

        bracketToReturn.setNumberOfLevels(1)
        ' After the loops, newNode is the single node of the last round, the final. The generators
        ' read it back as getHeadNode(1).
        bracketToReturn.addNewHeadNode(newNode)


        Return bracketToReturn

    End Function

    ''' <summary>
    ''' Called only by <see cref="Me.buildNodeStructure">Node Structure Generator</see>.
    ''' Tries to tie the new node into any node in the previous that could possibly
    ''' lead into the node.
    ''' </summary>
    ''' <param name="pNewNode">The new node that is going to be tied to nodes that were built
    ''' in the previous round.</param>
    ''' <param name="pExistingNodes">The nodes that were generated in the previous round.</param>
    Private Function tieInNode(ByVal pNewNode As BracketNode, ByVal pExistingNodes As ArrayList)

        ' Round-1 nodes get no previous nodes; only later rounds are fed by earlier matches.
        If pNewNode.getRound > 1 Then
            Dim nodeCheckCount As Short
            Dim potentialParentNode As BracketNode
            Dim unboundParentNodeExists As Boolean = True

            nodeCheckCount = 0

            ' Scans in creation order and claims the first two previous-round nodes that have no
            ' winner node yet: the first becomes top, the second bottom, then the scan stops. With
            ' 8 teams, node 5 takes nodes 1 and 2, node 6 takes 3 and 4, and the final (7) takes 5
            ' and 6.
            While nodeCheckCount < (pExistingNodes.Count) And unboundParentNodeExists

                If pExistingNodes.Item(nodeCheckCount).getRound = pNewNode.getRound - 1 Then
                    potentialParentNode = CType(pExistingNodes.Item(nodeCheckCount), BracketNode)
                    ' A Nothing winner node marks a node as still unclaimed. Setting it below
                    ' keeps the node from feeding a second later match.
                    If potentialParentNode.getWinnerNode Is Nothing Then
                        If pNewNode.getPreviousTopNode Is Nothing Then
                            pNewNode.setPreviousTopNode(potentialParentNode)
                            potentialParentNode.setWinnerNode(pNewNode)
                        Else
                            pNewNode.setPreviousBottomNode(potentialParentNode)
                            potentialParentNode.setWinnerNode(pNewNode)
                            unboundParentNodeExists = False
                        End If
                    End If
                End If
                nodeCheckCount += 1
            End While

        End If

        ' The node is added only after linking, so it never considers itself a parent. Its
        ' sequence ID is its 1-based position in the list.
        pExistingNodes.Add(pNewNode)
        pNewNode.setSequenceID(pExistingNodes.Count)

    End Function

    Public Function generateSingleElimination(ByVal pNumTeams As Short, _
                                               ByVal pSeedType As SEED_TYPE, _
                                               ByVal pThirdPlace As Boolean, _
                                               ByVal pHomeOnTop As Boolean) As Bracket
        Dim bracketToReturn As New Bracket

        ' Replaces the empty Bracket created above with the linked winners' structure.
        bracketToReturn = buildNodeStructure(pNumTeams)
        bracketToReturn.setBracketType(BRACKET_TYPE.SINGLE_ELIM)
        bracketToReturn.setSeedType(pSeedType, pHomeOnTop)

        ' The third-place node sits at level 2 in the same round as the final and is fed by the
        ' losers of the final's two previous nodes. Those links exist only when the bracket has at
        ' least two rounds, which means three or more teams.
        If pThirdPlace Then
            Dim thirdPlaceNode As New BracketNode
            thirdPlaceNode.setLevelID(2)
            thirdPlaceNode.setRound(bracketToReturn.getNumRounds)
            thirdPlaceNode.setPreviousTopNode(bracketToReturn.getHeadNode(1).getPreviousTopNode)
            thirdPlaceNode.setPreviousBottomNode(bracketToReturn.getHeadNode(1).getPreviousBottomNode)
            bracketToReturn.getHeadNode(1).getPreviousTopNode.setLoserNode(thirdPlaceNode)
            bracketToReturn.getHeadNode(1).getPreviousBottomNode.setLoserNode(thirdPlaceNode)
            ' Kept as an extra head node next to the final rather than linked after it.
            bracketToReturn.addNewHeadNode(thirdPlaceNode)
        End If
        Return bracketToReturn

    End Function

    Public Function generateDoubleElimination(ByVal pNumTeams As Short, _
                                              ByVal pSeedType As SEED_TYPE, _
                                              ByVal pHomeOnTop As Boolean) As Bracket
        Dim bracketToReturn As New Bracket

        bracketToReturn = buildNodeStructure(pNumTeams)
        bracketToReturn.setBracketType(BRACKET_TYPE.DOUBLE_ELIM)
        bracketToReturn.setSeedType(pSeedType, pHomeOnTop)
        ' Builds the level-2 losers' bracket and its head node, which the steps below read as
        ' getHeadNode(2).
        addLoserBracket(bracketToReturn, 2)

        ' This node takes the loser of the winners' final (head 1) on top and the winner of the
        ' level-2 head on the bottom. It is placed one round past the winners' rounds.
        Dim newNode As New BracketNode
        newNode.setLevelID(2)
        newNode.setRound(CShort(bracketToReturn.getNumRounds + 1))
        newNode.setPreviousTopNode(CType(bracketToReturn.getHeadNode(1), BracketNode))
        newNode.setPreviousBottomNode(CType(bracketToReturn.getHeadNode(2), BracketNode))
        bracketToReturn.getHeadNode(1).setLoserNode(newNode)
        bracketToReturn.getHeadNode(2).setWinnerNode(newNode)
        ' Each following block reads the heads back through getHeadNode, so each relies on
        ' replaceHeadNode having installed the node built just before it.
        bracketToReturn.replaceHeadNode(newNode)


        ' Level-1 match between the winner of head 1 and the winner of head 2.
        newNode = New BracketNode
        newNode.setLevelID(1)
        newNode.setRound(CShort(bracketToReturn.getNumRounds + 1))
        newNode.setPreviousTopNode(CType(bracketToReturn.getHeadNode(1), BracketNode))
        newNode.setPreviousBottomNode(CType(bracketToReturn.getHeadNode(2), BracketNode))
        bracketToReturn.getHeadNode(1).setWinnerNode(newNode)
        bracketToReturn.getHeadNode(2).setWinnerNode(newNode)
        bracketToReturn.replaceHeadNode(newNode)


        ' Both previous nodes are the same match, and its winner and loser both feed this node, so
        ' the two finalists meet a second time.
        newNode = New BracketNode
        newNode.setLevelID(1)
        newNode.setRound(CShort(bracketToReturn.getNumRounds + 1))
        newNode.setPreviousTopNode(CType(bracketToReturn.getHeadNode(1), BracketNode))
        newNode.setPreviousBottomNode(CType(bracketToReturn.getHeadNode(1), BracketNode))
        bracketToReturn.getHeadNode(1).setLoserNode(newNode)
        bracketToReturn.getHeadNode(1).setWinnerNode(newNode)
        bracketToReturn.replaceHeadNode(newNode)

        Return bracketToReturn

    End Function

    Public Function generateMultiLevel(ByVal pNumTeams As Short, _
                                       ByVal pSeedType As SEED_TYPE, _
                                       ByVal pNumConsBracket As Short, _
                                       ByVal pHomeOnTop As Boolean) As Bracket
        Dim bracketToReturn As Bracket
        Dim levelCount As Short

        bracketToReturn = buildNodeStructure(pNumTeams)
        bracketToReturn.setBracketType(BRACKET_TYPE.TIERED_ELIM)
        bracketToReturn.setSeedType(pSeedType, pHomeOnTop)
        addLoserBracket(bracketToReturn, 2)

        ' Adds levels 3 through pNumConsBracket + 1; a value of 1 or less leaves only level 2.
        ' Each level is built from the level above it, so the levels must be added in increasing
        ' order.
        For levelCount = 2 To pNumConsBracket
            addLoserBracketFromLoser(bracketToReturn, CShort(levelCount + 1))
        Next

        Return bracketToReturn

    End Function

    ''' <summary>
    ''' Builds a losers' level from its head node downward, two rounds per pass. One round takes
    ''' losers dropping in from the level above; the round before it feeds those nodes with new
    ''' matches of this level. With 8 teams, level 2 gets rounds 2, 3 and 4: two nodes, two nodes,
    ''' then the head.
    ''' </summary>
    Public Sub addLoserBracket(ByVal pBracket As Bracket, ByVal pLevelID As Short)
        Dim roundCount, nodeCount, formerRound As Short
        Dim newLevelFormerNodes As New ArrayList
        Dim newLevelNewNodes As New ArrayList
        Dim headNode As BracketNode
        Dim newNode As BracketNode
        Dim levelVal As Short = pLevelID

        ' The head round is 2(R - 1) + (level - 2), where R is the round count reported for the
        ' level above. For level 2 with R = 3 this gives 4.
        formerRound = CShort(((pBracket.getNumRounds(CShort(levelVal - 1)) - 1) * 2) + (levelVal - 2))

        headNode = New BracketNode
        headNode.setLevelID(levelVal)
        headNode.setRound(formerRound)
        newLevelNewNodes.Add(headNode)

        ' Walks the level above from round R + level - 3 down to round level - 1. For level 2 with
        ' R = 3 that is round 2, then round 1. With R = 1 the loop never runs and the head stands
        ' alone.
        For roundCount = CShort(pBracket.getNumRounds(CShort(levelVal - 1)) + ((levelVal - 2) - 1)) To (levelVal - 1) Step -1
            If roundCount > (levelVal - 1) Then
                formerRound -= 1
                newLevelFormerNodes = New ArrayList
                ' Every current node gets two feeding nodes one round earlier. The bottom feeder
                ' is added first, so the list alternates bottom and top for each node.
                For nodeCount = 0 To newLevelNewNodes.Count - 1
                    newNode = New BracketNode
                    newNode.setLevelID(levelVal)
                    newNode.setRound(formerRound)
                    newLevelNewNodes.Item(nodeCount).setPreviousBottomNode(newNode)
                    newNode.setWinnerNode(newLevelNewNodes.Item(nodeCount))
                    newLevelFormerNodes.Add(newNode)

                    newNode = New BracketNode
                    newNode.setLevelID(levelVal)
                    newNode.setRound(formerRound)
                    newLevelNewNodes.Item(nodeCount).setPreviousTopNode(newNode)
                    newNode.setWinnerNode(newLevelNewNodes.Item(nodeCount))
                    newLevelFormerNodes.Add(newNode)

                Next
                formerRound -= 1
                ' Losers from this round of the level above drop into the feeder nodes just made.
                Dim existingNodes As ArrayList = pBracket.getNodes(roundCount, (levelVal - 1))
                newLevelNewNodes = New ArrayList
                For nodeCount = 0 To newLevelFormerNodes.Count - 1
                    newNode = New BracketNode
                    newNode.setLevelID(levelVal)
                    newNode.setRound(formerRound)
                    newLevelNewNodes.Add(newNode)
                    ' Skips linking when the level above has fewer nodes in this round than there
                    ' are feeder nodes. The new node is still added to the list for the next pass.
                    If existingNodes.Count - (nodeCount + 1) >= 0 Then
                        ' When Int(formerRound / 2) is odd, drop-in losers are taken in reverse
                        ' order, otherwise in order. For example, formerRound 2 gives 1 and
                        ' reverses, so feeder 0 takes the last node; formerRound 4 gives 2 and
                        ' keeps the order.
                        If isOdd(CShort(Int(formerRound / 2))) Then
                            ' The first half of the feeders take the drop-in loser on top and a
                            ' new level node on the bottom; the second half are the other way
                            ' round.
                            If (nodeCount + 1) <= newLevelFormerNodes.Count / 2 Then
                                newLevelFormerNodes.Item(nodeCount).setPreviousTopNode(existingNodes.Item(existingNodes.Count - (nodeCount + 1)))
                                existingNodes.Item(existingNodes.Count - (nodeCount + 1)).setLoserNode(newLevelFormerNodes.Item(nodeCount))
                                newLevelFormerNodes.Item(nodeCount).setPreviousBottomNode(newNode)
                                newNode.setWinnerNode(newLevelFormerNodes.Item(nodeCount))
                            Else
                                newLevelFormerNodes.Item(nodeCount).setPreviousBottomNode(existingNodes.Item(existingNodes.Count - (nodeCount + 1)))
                                existingNodes.Item(existingNodes.Count - (nodeCount + 1)).setLoserNode(newLevelFormerNodes.Item(nodeCount))
                                newLevelFormerNodes.Item(nodeCount).setPreviousTopNode(newNode)
                                newNode.setWinnerNode(newLevelFormerNodes.Item(nodeCount))
                            End If
                        Else
                            If (nodeCount + 1) <= newLevelFormerNodes.Count / 2 Then
                                newLevelFormerNodes.Item(nodeCount).setPreviousTopNode(existingNodes.Item(nodeCount))
                                existingNodes.Item(nodeCount).setLoserNode(newLevelFormerNodes.Item(nodeCount))
                                newLevelFormerNodes.Item(nodeCount).setPreviousBottomNode(newNode)
                                newNode.setWinnerNode(newLevelFormerNodes.Item(nodeCount))
                            Else
                                newLevelFormerNodes.Item(nodeCount).setPreviousBottomNode(existingNodes.Item(nodeCount))
                                existingNodes.Item(nodeCount).setLoserNode(newLevelFormerNodes.Item(nodeCount))
                                newLevelFormerNodes.Item(nodeCount).setPreviousTopNode(newNode)
                                newNode.setWinnerNode(newLevelFormerNodes.Item(nodeCount))
                            End If
                        End If
                    End If
                Next
            Else
                ' Last pass: the losers of round level - 1 of the level above are paired in
                ' adjacent twos, so node i takes matches 2i and 2i + 1. With R = 2 the head itself
                ' takes both first-round losers.
                Dim existingNodes As ArrayList = pBracket.getNodes(CShort(levelVal - 1), CShort(levelVal - 1))
                For nodeCount = 0 To newLevelNewNodes.Count - 1
                    If existingNodes.Count / 2 > nodeCount Then
                        newLevelNewNodes.Item(nodeCount).setPreviousTopNode(existingNodes.Item(nodeCount * 2))
                        existingNodes.Item(nodeCount * 2).setLoserNode(newLevelNewNodes.Item(nodeCount))
                        newLevelNewNodes.Item(nodeCount).setPreviousBottomNode(existingNodes.Item((nodeCount * 2) + 1))
                        existingNodes.Item((nodeCount * 2) + 1).setLoserNode(newLevelNewNodes.Item(nodeCount))
                    End If
                Next
            End If
        Next

        pBracket.addNewHeadNode(headNode)
        ' Runs after every added level, and it only reorders level-2 nodes.
        correctUpsideDownNodes(pBracket)

    End Sub

    ''' <summary>
    ''' For each level-2 node whose two previous nodes are both level 2, swaps them so the one with
    ''' the lower sequence ID is on top. Nodes fed from level 1 are left as they are.
    ''' </summary>
    Private Sub correctUpsideDownNodes(ByVal pBracket As Bracket)
        Dim LoserBracketNode, topNode, bottomNode As BracketNode

        For Each LoserBracketNode In pBracket.getNodes
            If LoserBracketNode.getLevelId = 2 Then
                topNode = LoserBracketNode.getPreviousTopNode
                bottomNode = LoserBracketNode.getPreviousBottomNode
                If Not (topNode Is Nothing) And Not (bottomNode Is Nothing) Then
                    If topNode.getLevelId = 2 And bottomNode.getLevelId = 2 Then
                        If topNode.getSequenceId > bottomNode.getSequenceId Then
                            LoserBracketNode.setPreviousTopNode(bottomNode)
                            LoserBracketNode.setPreviousBottomNode(topNode)
                        End If
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Same construction as addLoserBracket, one level lower, with these differences. The head
    ''' round adds level - 1 instead of level - 2. The loop stops at round level. The new top feeder
    ''' is created before the bottom one. Only previous links are set, so no winner or loser node is
    ''' assigned and the feeding nodes do not point forward. No reordering pass follows.
    ''' </summary>
    Public Sub addLoserBracketFromLoser(ByVal pBracket As Bracket, ByVal pLevelID As Short)
        Dim roundCount, nodeCount, formerRound As Short
        Dim newLevelFormerNodes As New ArrayList
        Dim newLevelNewNodes As New ArrayList
        Dim headNode As BracketNode
        Dim newNode As BracketNode
        Dim levelVal As Short = pLevelID

        ' For example, level 3 with 4 rounds reported for level 2 gives a head round of (4 - 1) *
        ' 2 + 2 = 8. The loop below then runs from round 4 down to 3.
        formerRound = CShort(((pBracket.getNumRounds(CShort(levelVal - 1)) - 1) * 2) + (levelVal - 1))

        headNode = New BracketNode
        headNode.setLevelID(levelVal)
        headNode.setRound(formerRound)
        newLevelNewNodes.Add(headNode)

        For roundCount = CShort(pBracket.getNumRounds(CShort(levelVal - 1)) + ((levelVal - 2) - 1)) To (levelVal) Step -1
            If roundCount > (levelVal) Then
                formerRound -= 1
                newLevelFormerNodes = New ArrayList
                For nodeCount = 0 To newLevelNewNodes.Count - 1
                    newNode = New BracketNode
                    newNode.setLevelID(levelVal)
                    newNode.setRound(formerRound)
                    newLevelNewNodes.Item(nodeCount).setPreviousTopNode(newNode)
                    newLevelFormerNodes.Add(newNode)

                    newNode = New BracketNode
                    newNode.setLevelID(levelVal)
                    newNode.setRound(formerRound)
                    newLevelNewNodes.Item(nodeCount).setPreviousBottomNode(newNode)
                    newLevelFormerNodes.Add(newNode)

                Next
                formerRound -= 1
                Dim existingNodes As ArrayList = pBracket.getNodes(roundCount, (levelVal - 1))
                newLevelNewNodes = New ArrayList
                For nodeCount = 0 To newLevelFormerNodes.Count - 1
                    newNode = New BracketNode
                    newNode.setLevelID(levelVal)
                    newNode.setRound(formerRound)
                    newLevelNewNodes.Add(newNode)
                    ' When the level above has fewer nodes in this round, the extra feeders get no
                    ' links, but their new nodes still go into the next pass.
                    If existingNodes.Count - (nodeCount + 1) >= 0 Then
                        If isOdd(CShort(Int(formerRound / 2))) Then
                            If (nodeCount + 1) <= newLevelFormerNodes.Count / 2 Then
                                newLevelFormerNodes.Item(nodeCount).setPreviousTopNode(existingNodes.Item(existingNodes.Count - (nodeCount + 1)))
                                newLevelFormerNodes.Item(nodeCount).setPreviousBottomNode(newNode)
                            Else
                                newLevelFormerNodes.Item(nodeCount).setPreviousBottomNode(existingNodes.Item(existingNodes.Count - (nodeCount + 1)))
                                newLevelFormerNodes.Item(nodeCount).setPreviousTopNode(newNode)
                            End If
                        Else
                            If (nodeCount + 1) <= newLevelFormerNodes.Count / 2 Then
                                newLevelFormerNodes.Item(nodeCount).setPreviousTopNode(existingNodes.Item(nodeCount))
                                newLevelFormerNodes.Item(nodeCount).setPreviousBottomNode(newNode)
                            Else
                                newLevelFormerNodes.Item(nodeCount).setPreviousBottomNode(existingNodes.Item(nodeCount))
                                newLevelFormerNodes.Item(nodeCount).setPreviousTopNode(newNode)
                            End If
                        End If
                    End If
                Next
            Else
                ' Pairs node i of round level - 1 with node i of round level, both from the level
                ' above. Only existingNodes is checked, so existingLoserNodes must have at least
                ' as many entries.
                Dim existingNodes As ArrayList = pBracket.getNodes(CShort(levelVal - 1), CShort(levelVal - 1))
                Dim existingLoserNodes As ArrayList = pBracket.getNodes((levelVal), CShort(levelVal - 1))
                For nodeCount = 0 To newLevelNewNodes.Count - 1
                    If existingNodes.Count > nodeCount Then
                        newLevelNewNodes.Item(nodeCount).setPreviousTopNode(existingNodes.Item(nodeCount))
                        newLevelNewNodes.Item(nodeCount).setPreviousBottomNode(existingLoserNodes.Item(nodeCount))
                    End If
                Next
            End If
        Next
        ' Unlike addLoserBracket, no ordering pass runs after this level is added.
        pBracket.addNewHeadNode(headNode)

    End Sub


End Module
