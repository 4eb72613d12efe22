Imports System.Drawing
''' <summary>
''' A factory with only shared members. drawBracket first writes each node's vertical connector
''' endpoints (verticlePointA/B, in pixels) into its graphics object. It then decides which nodes
''' are visible, sizes a white bitmap from those endpoints, writes the headings and lets each
''' visible node draw itself. Every later step reads the coordinates set by the layout step, so
''' layout must run first.
''' </summary>
Public Class BracketImageFactory

    ''' <summary>
    ''' The pixel distance between the columns of consecutive rounds. It is also the length of each
    ''' horizontal name line.
    ''' </summary>
    Public Const NAME_WIDTH As Integer = 150
    ''' <summary>
    ''' The height of a first-round game's vertical connector. Consolation games use it as their
    ''' stacking unit.
    ''' </summary>
    Public Const NODE_HEIGHT As Integer = 96
    Public Shared DETAIL_FONT_SIZE = 8
    ''' <summary>
    ''' Used both as the point size for team and game-number text and as a per-round leftward offset
    ''' for game numbers. A round-3 game number sits 30 px left of its vertical line.
    ''' </summary>
    Public Shared TEAM_FONT_SIZE = 10
    Public Const ROUND_FONT_SIZE As Integer = 10
    ''' <summary>
    ''' Despite its name, it serves as the bitmap's right margin, as the heading's y position and as
    ''' the heading's point size.
    ''' </summary>
    Public Const VERTICAL_PADDING As Integer = 16
    ''' <summary>
    ''' Despite its name, it serves as the top offset of the first-round games and as the bitmap's
    ''' bottom margin.
    ''' </summary>
    Public Const HORIZONTAL_PADDING = 80
    Public Const HEADER_FONT_SIZE As Integer = 16

    Public Shared Function drawBracket(ByVal pDivision As Division) As Bitmap
        BracketImageFactory.setNodeGraphics(pDivision.getBracket)
        setNodeGraphics(pDivision.getBracket)
        ' This may promote BYEs inside the bracket, so it must run after layout and before any
        ' drawing that reads teams or visibility.
        setMustDisplayNodes(pDivision.getBracket)
        ' The bitmap is sized only after every node has final coordinates, including those moved
        ' by the consolation shifts.
        Dim bitmap As Bitmap = BracketImageFactory.createBlankBitmap(pDivision.getBracket)
        drawRoundLabels(pDivision.getBracket, bitmap)

        Dim node As BracketNode
        ' Hidden nodes keep their coordinates, but only nodes flagged mustDisplay are painted. The
        ' node's own draw method receives the shared bitmap and the division.
        For Each node In pDivision.getBracket.getNodes
            If node.getGraphics.mustDisplay = True Then
                node.getGraphics.draw(bitmap, pDivision)
            End If
        Next

        Return bitmap
    End Function
    ''' <summary>
    ''' Determine which nodes must be displayed on the bracket.  If no more than 70% of the slots in the first round of the bracket will be used for games, promote the BYEs instead
    ''' of displaying them.  Otherwise there will be too many empty nodes on the bracket.
    ''' </summary>
    ''' <param name="pBracket"></param>
    ''' <remarks></remarks>
    Public Shared Sub setMustDisplayNodes(ByVal pBracket As Bracket)

        'figure out how many games will take place
        Dim isFirstRound As Boolean = True
        ' Only level-1 games in the bracket's first round that need play time are counted here.
        Dim roundOneGames As Short = 0
        Dim node As BracketNode

        For Each node In pBracket.getNodes(pBracket.getFirstRoundNumber, 1)
            If pBracket.requiresPlayTime(node) Then
                roundOneGames += 1
            End If
        Next

        'determine the ratio of filled slots in the first round to total number of slots
        Dim displayRatio As Double = ((roundOneGames * 2) / pBracket.getSize)
        'if the round is more than 70% full (fewer than 30% of slots are BYEs), then all nodes must be displayed
        If displayRatio > 0.7 Then
            ' Despite its name, this flag means "display every node" for the loop below.
            isFirstRound = True
        Else
            isFirstRound = False
            'if no more than 70% of slots are filled, promote the BYEs
            pBracket.promoteBYEs()
        End If
        ' This pass runs after any promotion, so requiresPlayTime sees the promoted teams. Every
        ' node, in every round and level, gets an explicit True or False.
        For Each node In pBracket.getNodes
            If Not isFirstRound AndAlso pBracket.requiresPlayTime(node) = False Then
                node.getGraphics.mustDisplay = False
            Else
                node.getGraphics.mustDisplay = True
            End If
        Next
    End Sub
    ''' <summary>
    ''' Builds an empty white canvas just large enough for the lowest and rightmost connector
    ''' endpoints. Hidden nodes count too.
    ''' </summary>
    Private Shared Function createBlankBitmap(ByVal pBracket As Bracket) As Bitmap

        Dim bitmap As Bitmap
        Dim graphics As Graphics
        Dim tempY As Integer = 0
        Dim node As BracketNode
        Dim tempX As Integer = 0

        'find out how big the bmp must be based on the last nodes on the bracket
        For Each node In pBracket.getNodes
            ' Only verticlePointB is examined, for both the height and the width.
            If tempY < node.getGraphics.verticlePointB.Y Then
                tempY = node.getGraphics.verticlePointB.Y
            End If
            'handle the special case of the bracket finish
            If tempX < node.getGraphics.verticlePointB.X + NAME_WIDTH Then
                ' Reserves one name width past the rightmost vertical line, so the last game's
                ' outgoing line fits.
                tempX = node.getGraphics.verticlePointB.X + NAME_WIDTH 'extra width for last nodes
            End If
        Next

        tempX += VERTICAL_PADDING 'padding size
        ' With a lowest endpoint of 496 and a rightmost x of 466, the bitmap is 632 by 576.
        tempY += HORIZONTAL_PADDING
        bitmap = New Bitmap(tempX, tempY)
        graphics = graphics.FromImage(bitmap)

        ' A new Bitmap starts fully transparent, so it is painted white before anything is drawn
        ' on it.
        graphics.FillRectangle(Brushes.White, New Rectangle(0, 0, tempX, tempY))
        graphics.Dispose()

        Return bitmap
    End Function
    ''' <summary>
    ''' Assigns every node's vertical connector endpoints. The order is: level-1 first round, then
    ''' later level-1 rounds from their feeders, then the first consolation round stacked below the
    ''' winners side, then later consolation rounds. Those later rounds push earlier consolation
    ''' nodes down whenever a game fed from the winners side would collide with them.
    ''' </summary>
    Private Shared Sub setNodeGraphics(ByVal pBracket As Bracket)

        Dim shiftSequence As Integer
        Const shiftIncrement As Short = 24
        Dim round As Short = 1
        Dim finalRound As Short = pBracket.getNumRounds
        Dim node As BracketNode
        Dim nodeGraphics As NodeGraphics
        Dim roundNum As Short
        Dim consRound As Short

        If pBracket.getDivision.hasPools Then
            ' With pools, bracket rounds are numbered after the pool rounds. Three pool rounds
            ' make bracket round 1 into round 4, and every getNodes call below uses that
            ' numbering.
            round += pBracket.getDivision.getPoolManager.getPoolSettings.getNumberOfRounds
            finalRound += pBracket.getDivision.getPoolManager.getPoolSettings.getNumberOfRounds
        End If

        ' The vertical gap between adjacent first-round games, added to NODE_HEIGHT to form a 160
        ' px pitch.
        Dim NOBE_Y_SPACE As Short = 64

        'establish position of top level nodes -- nodes not fed by other nodes
        For Each node In pBracket.getNodes(round, 1)
            nodeGraphics = node.getGraphics
            ' Games are placed by sequence id. Sequence 3 gets x = 166 and y = 2 * 160 + 80 = 400,
            ' and its bottom end is 496.
            nodeGraphics.verticlePointA = New Point(NAME_WIDTH + 16, ((node.getSequenceId - 1) * (NOBE_Y_SPACE + NODE_HEIGHT)) + HORIZONTAL_PADDING)
            nodeGraphics.verticlePointB = New Point(nodeGraphics.verticlePointA.X, nodeGraphics.verticlePointA.Y + NODE_HEIGHT)
        Next

        ' Each later winners-side game spans from the midpoint of its top feeder to the midpoint
        ' of its bottom feeder. Feeders at 80..176 and 240..336 give 128..288, at x = 316 for the
        ' second round.
        For roundNum = round + 1 To finalRound
            'LEVEL 1
            For Each node In pBracket.getNodes(roundNum, 1)
                nodeGraphics = node.getGraphics()
                ' The double-elimination final is pushed 75 px further right and given a fixed
                ' NODE_HEIGHT span, starting at its top feeder's midpoint.
                If pBracket.getBracketType = BRACKET_TYPE.DOUBLE_ELIM And finalRound = roundNum Then
                    nodeGraphics.verticlePointA = New Point(((roundNum - round) + 1) * NAME_WIDTH + 16 + 75, getPreviousMidY_Top(node))
                    nodeGraphics.verticlePointB = New Point(nodeGraphics.verticlePointA.X, getPreviousMidY_Top(node) + NODE_HEIGHT)
                Else
                    nodeGraphics.verticlePointA = New Point(((roundNum - round) + 1) * NAME_WIDTH + 16, getPreviousMidY_Top(node))
                    nodeGraphics.verticlePointB = New Point(nodeGraphics.verticlePointA.X, getPreviousMidY_Bottom(node))
                End If
            Next
        Next

        'LEVEL 2
        'assign the verticle points for level 2 based on the verticle points of the level 1 teams above them
        If pBracket.getNumberOfLevels > 1 Then
            ' consRound is an extra x offset for every consolation column. It is 0 for double
            ' elimination and 10 otherwise.
            If pBracket.getBracketType = BRACKET_TYPE.DOUBLE_ELIM Then
                consRound = 0
            Else
                consRound = ROUND_FONT_SIZE
            End If
            Dim y As Int16 = 0
            roundNum = findFirstConsolationRound(pBracket)
            ' The consolation side begins 144 px below the lowest level-1 bottom end in its first
            ' round.
            Dim dist As Int32 = findLowestWinnersBracketY(roundNum, pBracket) + 144.0
            For Each node In pBracket.getNodes(roundNum, 2)
                nodeGraphics = node.getGraphics
                ' First-round consolation games are stacked with a 176 px pitch. With dist 500
                ' they start at 500, 676 and 852.
                nodeGraphics.verticlePointA = New Point(((roundNum - round) + 1) * NAME_WIDTH + 16 + consRound, y * ((2 * NODE_HEIGHT) - 16) + dist)
                nodeGraphics.verticlePointB = New Point(nodeGraphics.verticlePointA.X, nodeGraphics.verticlePointA.Y + NODE_HEIGHT)
                y += 1
            Next

            Dim shiftVals As Collection
            ' From here, the first consolation round is the reference for the roundNum - round
            ' tests. The x positions count from the bracket's first round number instead.
            round = roundNum
            For roundNum = round + 1 To finalRound
                shiftVals = New Collection
                Dim isFirstNode As Boolean = True
                Dim checkShift As Boolean = False
                For Each node In pBracket.getNodes(roundNum, 2)
                    nodeGraphics = node.getGraphics()
                    ' A consolation feeder gives a midpoint join. Otherwise the top end is set 48
                    ' px (11 * 96 / 22) above the bottom feeder's upper end. A bottom feeder
                    ' starting at 700 gives 652.
                    If node.getPreviousTopNode.getLevelId = 2 Then
                        nodeGraphics.verticlePointA = New Point(((roundNum - pBracket.getFirstRoundNumber) + 1) * NAME_WIDTH + 16 + consRound, getPreviousMidY_Top(node))
                    Else
                        shiftSequence = getPreviousBottomY_Top(node) - (11 * NODE_HEIGHT / 22)

                        nodeGraphics.verticlePointA = New Point(((roundNum - pBracket.getFirstRoundNumber) + 1) * NAME_WIDTH + 16 + consRound, shiftSequence)
                        ' Top ends are queued for a deferred shift, except for the first node of
                        ' the round and except after this round has already shifted.
                        If roundNum - round >= 1 And Not isFirstNode And Not checkShift Then
                            shiftVals.Add(shiftSequence)
                        End If
                    End If

                    If node.getPreviousBottomNode.getLevelId = 2 Then
                        nodeGraphics.verticlePointB = New Point(nodeGraphics.verticlePointA.X, getPreviousMidY_Bottom(node))
                    Else
                        ' The bottom end sits 48 px below the top feeder's lower end. Earlier
                        ' consolation nodes at or below that y are then moved down 24 px straight
                        ' away.
                        shiftSequence = getPreviousTopY_Bottom(node) + (11 * NODE_HEIGHT / 22)

                        nodeGraphics.verticlePointB = New Point(nodeGraphics.verticlePointA.X, shiftSequence)
                        If roundNum - round >= 1 Then
                            shiftDown(pBracket, roundNum, shiftSequence, shiftIncrement)
                            checkShift = True
                        End If
                    End If
                    isFirstNode = False


                Next

                ' Passing roundNum + 1 makes shiftDown include the current round, because it scans
                ' downward from one below its round argument.
                For Each shiftSequence In shiftVals
                    shiftDown(pBracket, roundNum + 1, shiftSequence, shiftIncrement)
                Next

            Next roundNum
        End If
    End Sub
    ''' <summary>
    ''' Shift all of the nodes below pUpperThresh y-value down by pShiftIncrement
    ''' </summary>
    ''' <param name="pBracket"></param>
    ''' <param name="pRound"></param>
    ''' <param name="pUpperThresh"></param>
    ''' <param name="pShiftIncrement"></param>
    ''' <remarks></remarks>
    Private Shared Sub shiftDown(ByVal pBracket As Bracket, _
                                ByVal pRound As Short, _
                                ByVal pUpperThresh As Integer, _
                                ByVal pShiftIncrement As Short)

        ' Scans the level-2 nodes of every round from pRound - 1 down to 1. Level-1 nodes are
        ' never moved.
        Dim shiftNode As BracketNode
        Dim shiftRound As Short
        Dim removeThresh As Boolean

        For shiftRound = pRound - 1 To 1 Step -1
            For Each shiftNode In pBracket.getNodes(shiftRound, 2)
                removeThresh = False

                ' A node moves only when its upper end is at or below the threshold. With
                ' threshold 652, a node at 700..796 becomes 724..820. A node at 600..700 stays put
                ' even though it crosses the threshold.
                If shiftNode.getGraphics.verticlePointA.Y < shiftNode.getGraphics.verticlePointB.Y Then
                    If shiftNode.getGraphics.verticlePointA.Y >= pUpperThresh Then removeThresh = True
                Else
                    If shiftNode.getGraphics.verticlePointB.Y >= pUpperThresh Then removeThresh = True
                End If
                If removeThresh Then
                    shiftNode.getGraphics.verticlePointA = New Point(shiftNode.getGraphics.verticlePointA.X, shiftNode.getGraphics.verticlePointA.Y + pShiftIncrement)
                    shiftNode.getGraphics.verticlePointB = New Point(shiftNode.getGraphics.verticlePointB.X, shiftNode.getGraphics.verticlePointB.Y + pShiftIncrement)

                End If
            Next
        Next
    End Sub
    Private Shared Function findFirstConsolationRound(ByVal pBracket As Bracket) As Short

        Dim roundNum As Int16 = pBracket.getFirstRoundNumber
        Dim isLevelTwoFound As Boolean = False

        ' Returns the first round that holds any level-2 node. If none does, it returns one past
        ' the last round: first round 4 with 4 rounds gives 8.
        While roundNum < pBracket.getFirstRoundNumber + pBracket.getNumRounds And Not isLevelTwoFound

            If pBracket.getNodes(roundNum, 2).Count >= 1 Then
                isLevelTwoFound = True
            Else
                roundNum += 1
            End If
        End While

        Return roundNum
    End Function
    Private Shared Function findLowestWinnersBracketY(ByVal pRound As Int16, ByVal pBracket As Bracket)

        Dim y As Int32 = 0
        Dim node As BracketNode
        For Each node In pBracket.getNodes(pRound, 1)
            ' The largest level-1 bottom end in the round, or 0 if the round has no level-1 nodes.
            If node.getGraphics.verticlePointB.Y > y Then y = node.getGraphics.verticlePointB.Y
        Next

        Return y
    End Function
    Private Shared Function getPreviousBottomY_Top(ByVal pNode As BracketNode) As Integer
        Dim bottomNode As BracketNode = pNode.getPreviousBottomNode
        Dim sequence As Int32 = 0


        ' Returns the bottom feeder's upper end, whichever of A or B is smaller. It returns 0 when
        ' there is no bottom feeder.
        If Not bottomNode Is Nothing Then
            If bottomNode.getGraphics.verticlePointA.Y > bottomNode.getGraphics.verticlePointB.Y Then
                sequence = bottomNode.getGraphics.verticlePointB.Y
            Else
                sequence = bottomNode.getGraphics.verticlePointA.Y
            End If
        End If

        Return sequence
    End Function
    Private Shared Function getPreviousTopY_Bottom(ByVal pNode As BracketNode) As Integer
        Dim topNode As BracketNode = pNode.getPreviousTopNode
        Dim sequence As Int32 = 0


        ' Returns the top feeder's lower end, whichever of A or B is larger. It returns 0 when
        ' there is no top feeder.
        If Not topNode Is Nothing Then
            If topNode.getGraphics.verticlePointA.Y < topNode.getGraphics.verticlePointB.Y Then
                sequence = topNode.getGraphics.verticlePointB.Y
            Else
                sequence = topNode.getGraphics.verticlePointA.Y
            End If
        End If

        Return sequence
    End Function
    Private Shared Function getPreviousMidY_Bottom(ByVal pNode As BracketNode) As Integer
        Dim bottomNode As BracketNode = pNode.getPreviousBottomNode
        Dim sequence As Int32 = 0

        If Not bottomNode Is Nothing Then
            ' Half the feeder's verticleHeight is added to its upper end. The / operator yields a
            ' Double, and storing it in an Int32 rounds half to even, so 97 / 2 gives 48.
            sequence = bottomNode.getGraphics.verticleHeight / 2
            If bottomNode.getGraphics.verticlePointA.Y < bottomNode.getGraphics.verticlePointB.Y Then
                sequence += bottomNode.getGraphics.verticlePointA.Y
            Else
                sequence += bottomNode.getGraphics.verticlePointB.Y
            End If
        End If

        Return sequence
    End Function
    Private Shared Function getPreviousMidY_Top(ByVal pNode As BracketNode) As Integer
        Dim topNode As BracketNode = pNode.getPreviousTopNode
        Dim sequence As Int32 = 0

        If Not topNode Is Nothing Then
            ' Mirrors getPreviousMidY_Bottom for the top feeder, with the same rounding. It
            ' returns 0 when there is no top feeder.
            sequence = topNode.getGraphics.verticleHeight / 2
            If topNode.getGraphics.verticlePointA.Y < topNode.getGraphics.verticlePointB.Y Then
                sequence += topNode.getGraphics.verticlePointA.Y
            Else
                sequence += topNode.getGraphics.verticlePointB.Y
            End If
        End If

        Return sequence
    End Function
    Private Shared Sub drawRoundLabels(ByVal pBracket As Bracket, _
                                       ByVal pBitmap As Bitmap)

        ' Uses the same pool-round offset as setNodeGraphics, so headings show absolute round
        ' numbers such as "Round 4".
        Dim round As Short = 1
        Dim finalRound As Short = pBracket.getNumRounds
        Dim graphics As Graphics
        Dim i As Short


        If pBracket.getDivision.hasPools Then
            round += pBracket.getDivision.getPoolManager.getPoolSettings.getNumberOfRounds
            finalRound += pBracket.getDivision.getPoolManager.getPoolSettings.getNumberOfRounds
        End If


        graphics = graphics.FromImage(pBitmap)
        ' The division name is drawn centred horizontally and vertically (alignment value 1) on
        ' the bitmap's midline, 16 px from the top, in 16 pt underlined text.
        BracketImageFactory.drawString(graphics, Int(pBitmap.Width / 2), _
                                        VERTICAL_PADDING, _
                                        pBracket.getDivision.Name, _
                                        VERTICAL_PADDING, 1, 1, _
                                        FontStyle.Underline)


        For i = round To finalRound
            ' Headings are spaced one name width apart, centred horizontally, with their top at y
            ' = 36. The first heading is centred at x = 91.
            drawString(graphics, (i - round) * NAME_WIDTH + 75 + VERTICAL_PADDING, VERTICAL_PADDING + 20, "Round " & i, _
                       ROUND_FONT_SIZE, 1, 0)

        Next

        graphics.Dispose()
    End Sub
    ''' <summary>
    ''' Recursively draws a winners-side game leftward from its output point (pX, pY). It draws the
    ''' horizontal output line, a vertical line reaching height above and below pY, and the game
    ''' number. Each end then either recurses into a level-1 feeder or draws an entry line from pX -
    ''' 300 to pX - 150 with its label.
    ''' </summary>
    Private Shared Sub drawLevelOneBracketNodes(ByRef pImage As Bitmap, _
                                                ByVal pX As Int32, _
                                                ByVal pY As Int32, _
                                                ByVal pBracketNode As BracketNode, _
                                                ByVal pBracket As Bracket)


        Dim pen As New Pen(Color.Black)
        Dim graphics As Graphics
        Dim name As String
        Dim height As Short

        graphics = graphics.FromImage(pImage)
        graphics.DrawLine(pen, pX, pY, pX - NAME_WIDTH, pY)

        ' The vertical reach doubles per round: 48, 96 and 192 for level rounds 1, 2 and 3. If the
        ' bottom feeder is a consolation game, the reach is (96 * 2^(r-3)) / 2 + 24 instead, which
        ' gives 72 for round 3.
        If Not pBracketNode.getPreviousBottomNode Is Nothing AndAlso pBracketNode.getPreviousBottomNode.getLevelId > 1 Then
            height = ((NODE_HEIGHT * (2 ^ (pBracketNode.getLevelRound() - 3))) / 2) + 24

        Else
            height = NODE_HEIGHT * 2 ^ (pBracketNode.getLevelRound() - 2)
        End If


        graphics.DrawLine(pen, pX - NAME_WIDTH, pY - height, pX - NAME_WIDTH, pY + height)

        ' The game number sits further left the later the round, 10 px per level round. It is
        ' centred 5 px above pY.
        drawString(graphics, _
                   pX - NAME_WIDTH - (TEAM_FONT_SIZE * pBracketNode.getLevelRound), _
                   pY - TEAM_FONT_SIZE / 2, _
                   pBracketNode.getSequenceId, _
                   TEAM_FONT_SIZE)

        'draw the top part of the node
        If Not pBracketNode.getPreviousTopNode Is Nothing AndAlso pBracketNode.getPreviousTopNode.getLevelId = 1 Then
            drawLevelOneBracketNodes(pImage, _
                         pX - NAME_WIDTH, _
                         pY - height, _
                         pBracketNode.getPreviousTopNode, pBracket)

        Else

            graphics.DrawLine(pen, pX - 300, pY - height, pX - NAME_WIDTH, pY - height)
            ' A missing feeder means a seeded team or a BYE. A feeder from another level is
            ' labelled by its game number.
            If pBracketNode.getPreviousTopNode Is Nothing Then
                If pBracketNode.getTopTeam Is Nothing Then
                    name = "BYE"
                Else
                    name = "[" & pBracketNode.getTopSeedNum & "] " & pBracketNode.getTopTeam.Name
                End If
            Else
                name = "Winner of game " & pBracketNode.getPreviousTopNode.getSequenceId
            End If
            ' Labels sit 14 px above their entry line.
            drawString(graphics, pX - 300, pY - height - 14, name, TEAM_FONT_SIZE)

        End If


        'draw the bottom part of the node
        If Not pBracketNode.getPreviousBottomNode Is Nothing AndAlso pBracketNode.getPreviousBottomNode.getLevelId = 1 Then

            drawLevelOneBracketNodes(pImage, _
                         pX - NAME_WIDTH, _
                         pY + height, _
                         pBracketNode.getPreviousBottomNode, pBracket)

        Else

            ' Mirrors the top entry line below pY.
            graphics.DrawLine(pen, pX - 300, pY + height, pX - NAME_WIDTH, pY + height)
            If pBracketNode.getPreviousBottomNode Is Nothing Then
                If pBracketNode.getBottomTeam Is Nothing Then
                    name = "BYE"
                Else
                    name = "[" & pBracketNode.getBottomSeedNum & "] " & pBracketNode.getBottomTeam.Name
                End If

            Else
                name = "Winner of game " & pBracketNode.getPreviousBottomNode.getSequenceId
            End If
            drawString(graphics, pX - 300, pY + height - 14, name, TEAM_FONT_SIZE)
        End If

        ' Every recursive call opens its own Graphics on the same bitmap and disposes it here.
        pen.Dispose()
        graphics.Dispose()
    End Sub
    ''' <summary>
    ''' Draws a consolation game the same way, but only recurses into feeders on the same level
    ''' (pLevel). Its vertical reach comes from getConsBracketHeightForRound.
    ''' </summary>
    Private Shared Sub drawConsolationBracketNodes(ByRef pImage As Bitmap, _
                                                   ByVal pX As Int32, _
                                                   ByVal pY As Int32, _
                                                   ByVal pBracketNode As BracketNode, _
                                                   ByVal pLevel As Short, _
                                                   ByVal pFinalRound As Short)


        Dim pen As New Pen(Color.Black)
        Dim graphics As Graphics
        Dim height As Integer
        Dim name As String

        graphics = graphics.FromImage(pImage)
        graphics.DrawLine(pen, pX, pY, pX - NAME_WIDTH, pY)

        height = getConsBracketHeightForRound(pBracketNode.getLevelRound, pFinalRound)


        graphics.DrawLine(pen, pX - NAME_WIDTH, pY - height, pX - NAME_WIDTH, pY + height)

        drawString(graphics, _
                   pX - NAME_WIDTH - (TEAM_FONT_SIZE * pBracketNode.getLevelRound), _
                   pY - TEAM_FONT_SIZE / 2, _
                   pBracketNode.getSequenceId, _
                   TEAM_FONT_SIZE)


        If Not pBracketNode.getPreviousTopNode Is Nothing AndAlso pBracketNode.getPreviousTopNode.getLevelId = pLevel Then
            drawConsolationBracketNodes(pImage, _
                         pX - NAME_WIDTH, _
                         pY - height, _
                         pBracketNode.getPreviousTopNode, _
                         pLevel, pFinalRound)

        Else

            graphics.DrawLine(pen, pX - 300, pY - height, pX - NAME_WIDTH, pY - height)
            If pBracketNode.getTopTeam Is Nothing Then
                If pBracketNode.getPreviousTopNode IsNot Nothing Then
                    ' Both sides of And are evaluated, so the feeder's game is read even when the
                    ' level round is not 1. A first-round slot fed by a BYE game shows "BYE"
                    ' instead of a loser label.
                    If pBracketNode.getLevelRound = 1 And pBracketNode.getPreviousTopNode.getGame.getGameState = GAME_STATE.BYE Then
                        name = "BYE"
                    Else
                        name = "Loser of game " & pBracketNode.getPreviousTopNode.getSequenceId
                    End If
                End If
            Else
                name = "[" & pBracketNode.getTopSeedNum & "] " & pBracketNode.getTopTeam.Name
            End If

            drawString(graphics, pX - 300, pY - height - 14, name, TEAM_FONT_SIZE)

        End If

        If Not pBracketNode.getPreviousBottomNode Is Nothing AndAlso pBracketNode.getPreviousBottomNode.getLevelId = pLevel Then
            drawConsolationBracketNodes(pImage, _
                         pX - NAME_WIDTH, _
                         pY + height, _
                         pBracketNode.getPreviousBottomNode, _
                         pLevel, pFinalRound)

        Else

            graphics.DrawLine(pen, pX - 300, pY + height, pX - NAME_WIDTH, pY + height)
            If pBracketNode.getBottomTeam Is Nothing Then
                If pBracketNode.getPreviousBottomNode IsNot Nothing Then
                    ' Mirrors the top-slot labelling for the bottom feeder.
                    If pBracketNode.getLevelRound = 1 And pBracketNode.getPreviousBottomNode.getGame.getGameState = GAME_STATE.BYE Then
                        name = "BYE"
                    Else
                        name = "Loser of game " & pBracketNode.getPreviousBottomNode.getSequenceId
                    End If
                End If
            Else
                name = "[" & pBracketNode.getBottomSeedNum & "] " & pBracketNode.getBottomTeam.Name
            End If
            drawString(graphics, pX - 300, pY + height - 14, name, TEAM_FONT_SIZE)
        End If

        pen.Dispose()
        graphics.Dispose()

    End Sub
    ''' <summary>
    ''' Returns the half-height of a consolation connector. Rounds 1 and 2 give 48, and each even
    ''' round r ≥ 4 gives height(r-1) / 2 + 24. An odd round r ≥ 3 sums all earlier rounds. If it is
    ''' the final round it adds 48; otherwise it halves the sum, adds 48, and from round 5 on adds a
    ''' growing extra.
    ''' </summary>
    Private Shared Function getConsBracketHeightForRound(ByVal pRound As Short, ByVal pFinalRound As Short) As Short


        Dim round As Int16
        Dim heightSum As Int32 = 0

        If pRound <= 2 Then
            Return 48

        ElseIf Int((pRound - 1) / 2) * 2 = pRound - 1 Then
            For round = 1 To pRound - 1
                heightSum += getConsBracketHeightForRound(round, pFinalRound)
            Next
            If pRound = pFinalRound Then
                heightSum += 48
            Else
                ' For a non-final round 3 the sum is 96, giving 48 + 48 = 96, and round 4 then
                ' gives 72. Round 5 sums to 264, halved is 132, plus 48 is 180, plus 12 is 192.
                heightSum /= 2
                heightSum += 48

                If pRound >= 5 Then

                    ' k = r - 5 becomes 2^k when k is 3 or less, and k(k-1) above that. Round 8
                    ' adds 12 * 8 = 96.
                    round = pRound - 5
                    If round > 3 Then
                        round = round * (round - 1)
                    Else
                        round = 2 ^ round
                    End If
                    heightSum += 12.0 * round
                End If
            End If
            Return CShort(heightSum)
        Else
            Return getConsBracketHeightForRound(pRound - 1, pFinalRound) / 2 + 24
        End If
    End Function
    ''' <summary>
    ''' Draws black Arial text anchored at a point. Center alignment centres the text on pX and, for
    ''' line alignment, on pY. The optional defaults give 16 pt centred regular text.
    ''' </summary>
    Public Shared Sub drawString(ByVal pGraphics As Graphics, _
                               ByVal pX As Integer, _
                               ByVal pY As Integer, _
                               ByVal pString As String, _
                               Optional ByVal pSize As Integer = 16, _
                               Optional ByVal pAlignment As StringAlignment = StringAlignment.Center, _
                               Optional ByVal pLineAlignment As StringAlignment = StringAlignment.Center, _
                               Optional ByVal pFontStyle As FontStyle = FontStyle.Regular)

        ' A new font and brush are created on every call and disposed after drawing.
        Dim f As New Font("Arial", pSize, pFontStyle)
        Dim sb As New SolidBrush(Color.Black)
        Dim format As New StringFormat

        format.Alignment = pAlignment
        format.LineAlignment = pLineAlignment
        pGraphics.DrawString(pString, f, sb, pX, pY, format)

        f.Dispose()
        sb.Dispose()
        format.Dispose()
    End Sub
End Class
