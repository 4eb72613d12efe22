Option Explicit On

Imports System.Drawing.Drawing2D

''' <summary>
''' Holds the drawing geometry of one bracket node and renders that node as an HTML fragment or onto
''' a bracket bitmap. Point A is where the top team sits and point B is where the bottom team sits,
''' and a vertical connector joins them.
''' </summary>
Public Class NodeGraphics
    Private ivVertPointA As Point
    Private ivVertPointB As Point
    Private ivNode As BracketNode
    ''' <summary>
    ''' When this is false on a previous node, the following node fills a blank team name from the
    ''' last playable game instead of leaving it empty (see draw).
    ''' </summary>
    Private ivMustDisplay As Boolean = True
    Public Sub New(ByVal pOwner As BracketNode)
        ivNode = pOwner
    End Sub
    Public Property mustDisplay() As Boolean
        Set(ByVal pMust As Boolean)
            ivMustDisplay = pMust
        End Set
        Get
            Return ivMustDisplay
        End Get
    End Property
    ''' <summary>
    ''' Pixel length of the vertical connector, whatever the order of the two points; for example, Y
    ''' values 100 and 160 give 60.
    ''' </summary>
    Public ReadOnly Property verticleHeight() As Integer
        Get
            Return Math.Abs(ivVertPointA.Y - ivVertPointB.Y)
        End Get
    End Property
    Public Property verticlePointA() As Point
        Set(ByVal pValue As Point)
            ivVertPointA = pValue
        End Set
        Get
            Return ivVertPointA
        End Get
    End Property
    Public Property verticlePointB() As Point
        Set(ByVal pValue As Point)
            ivVertPointB = pValue
        End Set
        Get
            Return ivVertPointB
        End Get
    End Property
    ''' <summary>
    ''' Builds a three-row table. A left cell spanning all three rows shows the game number, and
    ''' beside it sit the top team, then the field and time, then the bottom team. A carriage return
    ''' ends the fragment.
    ''' </summary>
    Public Function generateHTML(ByVal pRowSpan As Short, ByVal pDivision As Division) As String
        Dim lReturn As String = "<TABLE NOWRAP BORDER=0 Width=""100%"">"
        lReturn += "<TR BGCOLOR=#ffffcc STYLE=""white-space: nowrap;""><TD BGCOLOR=#cccccc WIDTH=""1%"" ALIGN=RIGHT VALIGN=MIDDLE ROWSPAN=3><FONT SIZE=-2>"
        lReturn += Str(ivNode.getGame.getID)
        lReturn += "</FONT></TD>"
        lReturn += UtilityFunctions.getTopTeamStringForHTML(pDivision, ivNode)
        lReturn += "</TR>"
        ' A non-zero score on either side widens the middle cell to two columns, so a 0–0 game is
        ' laid out the same as an unscored one.
        If ivNode.getGame.getAwayScore <> 0 Or ivNode.getGame.getHomeScore <> 0 Then
            lReturn += "<TR>"
            lReturn += "<TD COLSPAN=2 BGCOLOR=#ffffcc STYLE=""white-space: nowrap;"">"
            lReturn += "<FONT SIZE=-2>"
        Else
            lReturn += "<TR>"
            lReturn += "<TD BGCOLOR=#ffffcc STYLE=""white-space: nowrap;"">"
            lReturn += "<FONT SIZE=-2>"
        End If
        If ivNode.getGame().isScheduled Then
            lReturn += ivNode.getGame.getTimeSlot.getField.Name
            lReturn += "<BR>"
            lReturn += Format(ivNode.getGame.getTimeSlot.getTime, "g")
        Else
            lReturn += "<BR>"
            lReturn += "<BR>"
        End If
        lReturn += "</FONT>"

        lReturn += "</TD>"
        lReturn += "</TR>"

        lReturn += "<TR BGCOLOR=#ffffcc STYLE=""white-space: nowrap;"">"
        lReturn += UtilityFunctions.getBottomTeamStringForHTML(pDivision, ivNode)
        lReturn += "</TR>"
        lReturn += "</TABLE>"
        lReturn += vbCr
        Return lReturn
    End Function
    ''' <summary>
    ''' Draws the node's connector lines, team names, winner and game details onto the bitmap. All
    ''' positions come from verticlePointA and verticlePointB, and feed lines start at the previous
    ''' nodes' points, so every node's points must be set before any node is drawn.
    ''' </summary>
    Public Sub draw(ByVal pBitmap As Bitmap, ByVal pDivision As Division)
        Dim lBlackPen As New Pen(Color.Black)
        Dim lImageGraphics As Graphics = Graphics.FromImage(pBitmap)
        Dim lStrValue As String
        Dim lNextLevel As Short
        Dim lIsDoubleElim As Boolean
        Dim lWinnerNode As BracketNode = ivNode.getWinnerNode
        ' Only a node in a double-elimination bracket that has no winner node gets the special
        ' line handling below.
        If pDivision.getBracket.getBracketType = BRACKET_TYPE.DOUBLE_ELIM And lWinnerNode Is Nothing Then
            lIsDoubleElim = True 'Winner node on W side does not go anywhere. or on L go nowhere
        Else
            lIsDoubleElim = False
        End If

        Dim lPNode As BracketNode = ivNode.getPreviousTopNode
        ' When the previous top node is on the same level, the top feed line starts at that node's
        ' vertical X. Otherwise it is a fixed 150-pixel stub ending at point A.
        If Not lPNode Is Nothing AndAlso lPNode.getLevelId = ivNode.getLevelId Then
            lImageGraphics.DrawLine(lBlackPen, lPNode.getGraphics.verticlePointA.X, ivVertPointA.Y, ivVertPointA.X, ivVertPointA.Y)
        Else
            lImageGraphics.DrawLine(lBlackPen, ivVertPointA.X - 150, ivVertPointA.Y, ivVertPointA.X, ivVertPointA.Y)
        End If

        'DRAW THE TOP TEAM NAME on the TOP Left Corner
        lStrValue = UtilityFunctions.getTopTeamStringForBracket(pDivision, ivNode)
        ' A blank top name is taken from the last playable game only when the previous top node is
        ' hidden.
        If Not lPNode Is Nothing AndAlso lStrValue.Equals("") AndAlso Not lPNode.getGraphics.mustDisplay Then
            lStrValue = UtilityFunctions.getTopTeamStringFromLastPlayable(pDivision, ivNode)
        End If

        BracketImageFactory.drawString(lImageGraphics, ivVertPointA.X, ivVertPointA.Y - BracketImageFactory.TEAM_FONT_SIZE, lStrValue, BracketImageFactory.TEAM_FONT_SIZE, StringAlignment.Far, StringAlignment.Center, FontStyle.Regular)


        'Lets deal with the bottom half
        Dim lCOLOR As Boolean = False
        'If this is a double elimination bracket.
        If lIsDoubleElim Then
            ' Once dashed here, the pen stays dashed for every remaining line of this node. If the
            ' previous game was a home win, the whole bottom half is skipped instead, including
            ' the vertical connector, the result line and the game details.
            If lPNode.getGame.getGameState = GAME_STATE.UNPLAYED Or lPNode.getGame.getGameState = GAME_STATE.NO_GAME Then
                lBlackPen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dash
            ElseIf lPNode.getGame.getGameState = GAME_STATE.HOME_WIN Then
                lCOLOR = True
            End If
        End If
        If Not lCOLOR Then
            lImageGraphics.DrawLine(lBlackPen, ivVertPointA, ivVertPointB)
            lPNode = ivNode.getPreviousBottomNode
            If Not lPNode Is Nothing AndAlso lPNode.getLevelId = ivNode.getLevelId Then
                If lIsDoubleElim Then
                    lNextLevel = 75
                    ' In double elimination, the bottom feed line starts 75 pixels to the right of
                    ' the previous bottom node's vertical X.
                    lImageGraphics.DrawLine(lBlackPen, lPNode.getGraphics.verticlePointB.X + lNextLevel, ivVertPointB.Y, ivVertPointB.X, ivVertPointB.Y)
                Else
                    lImageGraphics.DrawLine(lBlackPen, lPNode.getGraphics.verticlePointB.X, ivVertPointB.Y, ivVertPointB.X, ivVertPointB.Y)
                End If
            Else
                lImageGraphics.DrawLine(lBlackPen, ivVertPointB.X - 150, ivVertPointB.Y, ivVertPointB.X, ivVertPointB.Y)
            End If

            'DRAW THE BOTTOM TEAM NAME
            lStrValue = UtilityFunctions.getBottomTeamStringForBracket(pDivision, ivNode)
            ' As for the top name, a blank bottom name is filled only when the previous bottom
            ' node is hidden.
            If Not lPNode Is Nothing AndAlso lStrValue.Equals("") AndAlso Not lPNode.getGraphics.mustDisplay Then
                lStrValue = UtilityFunctions.getBottomTeamStringFromLastPlayable(pDivision, ivNode)
            End If

            BracketImageFactory.drawString(lImageGraphics, ivVertPointB.X, ivVertPointB.Y - BracketImageFactory.TEAM_FONT_SIZE, lStrValue, BracketImageFactory.TEAM_FONT_SIZE, StringAlignment.Far, StringAlignment.Center, FontStyle.Regular)


            ' Midpoint of the connector; for example, A.Y 100 and B.Y 160 give 30 + 100 = 130. The
            ' result line and the game details are centred on it.
            Dim lYvalue As Integer = ((ivVertPointB.Y - ivVertPointA.Y) / 2) + ivVertPointA.Y

            'DRAW the standard line and the winner's name if there is no winner node.
            If lWinnerNode Is Nothing Then
                lStrValue = ""
                lImageGraphics.DrawLine(lBlackPen, ivVertPointA.X, lYvalue, ivVertPointA.X + 150, lYvalue)
                If ivNode.getGame().getGameState = GAME_STATE.HOME_WIN Then
                    lStrValue = ivNode.getGame.getHomeTeam.Name
                ElseIf ivNode.getGame().getGameState = GAME_STATE.AWAY_WIN Then
                    lStrValue = ivNode.getGame.getAwayTeam.Name
                End If

                BracketImageFactory.drawString(lImageGraphics, ivVertPointB.X + 150, lYvalue - BracketImageFactory.TEAM_FONT_SIZE, lStrValue, BracketImageFactory.TEAM_FONT_SIZE, StringAlignment.Far, StringAlignment.Center, FontStyle.Regular)
            End If
            ' Game details are centred 75 pixels left of the connector, with the game number above
            ' the midpoint, the time on it and the field just below.
            If ivNode.getGame().isScheduled Then
                BracketImageFactory.drawString(lImageGraphics, CInt(ivVertPointA.X - 75), CInt(lYvalue + BracketImageFactory.DETAIL_FONT_SIZE / 2), ivNode.getGame.getTimeSlot.getField.Name, BracketImageFactory.DETAIL_FONT_SIZE, StringAlignment.Center, StringAlignment.Near, FontStyle.Regular)
                BracketImageFactory.drawString(lImageGraphics, CInt(ivVertPointA.X - 75), lYvalue, Format(ivNode.getGame.getTimeSlot.getTime, "g"), BracketImageFactory.DETAIL_FONT_SIZE, StringAlignment.Center, StringAlignment.Center, FontStyle.Regular)

            End If
            lStrValue = "Game #" & ivNode.getGame.getID
            BracketImageFactory.drawString(lImageGraphics, CInt(ivVertPointA.X - 75), CInt(lYvalue - BracketImageFactory.DETAIL_FONT_SIZE), lStrValue, BracketImageFactory.DETAIL_FONT_SIZE, StringAlignment.Center, StringAlignment.Far, FontStyle.Regular)
        End If
        lBlackPen.Dispose()
        lImageGraphics.Dispose()
    End Sub
End Class
