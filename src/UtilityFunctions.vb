Option Strict Off
Option Explicit On
Imports Microsoft.Win32
Imports System.IO

''' <summary>
''' Stateless helpers shared across the tournament tool. The team-name functions form the largest
''' group: each has a plain variant, a ForBracket variant (adds scores), a ForDisplay variant (falls
''' back to tracing earlier games) and an HTML variant (wraps the text in table cells). The module
''' keeps no fields of its own; removeTimeSlot reads the shared ivTournament object.
''' </summary>
Module UtilityFunctions
    ''' <summary>
    ''' The help-viewer command passed as wCommand in LauchCHMFile, so the viewer opens on its table
    ''' of contents.
    ''' </summary>
    Private Const HH_DISPLAY_TOC As Short = &H1s

    ''' <summary>
    ''' Declared with an ANSI alias, so the file path is marshalled as an ANSI string.
    ''' </summary>
    Private Declare Function HTMLHelp_BaseCall Lib "hhctrl.ocx" Alias "HtmlHelpA" (ByVal hWnd As Integer, ByVal lpHelpFile As String, ByVal wCommand As Integer, ByVal dwData As Integer) As Integer
    Private Declare Function GetSystemMetrics Lib "user32.dll" (ByVal nIndex As Integer) As Integer

    ''' <summary>
    ''' Opens the compiled help file pFile with no owner window (hWnd 0) and no extra data. The
    ''' viewer's return value is stored in lReturnVal but never checked, so a missing or unreadable
    ''' file raises nothing here.
    ''' </summary>
    Public Sub LauchCHMFile(ByVal pFile As String)
        Dim lReturnVal As Long

        lReturnVal = HTMLHelp_BaseCall(0, pFile, HH_DISPLAY_TOC, 0)
    End Sub
    ''' <summary>
    ''' Returns the named value under Key in the chosen hive, converted to String because Option
    ''' Strict is off. If the key does not exist, the function returns Nothing. If opening or
    ''' reading throws, the exception text is shown in a message box and Nothing is returned.
    ''' </summary>
    Function readRegValue(ByVal Hive As Microsoft.Win32.RegistryHive, ByVal Key As String, _
ByVal ValueName As String) As String

        Dim RG As Microsoft.Win32.RegistryKey
        ' Maps the RegistryHive enum onto the matching predefined root key. Any hive value not
        ' listed leaves RG as Nothing, and the call to OpenSubKey below then throws into the
        ' Catch.
        Select Case Hive
            Case RegistryHive.ClassesRoot
                RG = Registry.ClassesRoot
            Case RegistryHive.CurrentConfig
                RG = Registry.CurrentConfig
            Case RegistryHive.CurrentUser
                RG = Registry.CurrentUser
            Case RegistryHive.DynData
                RG = Registry.DynData
            Case RegistryHive.LocalMachine
                RG = Registry.LocalMachine
            Case RegistryHive.PerformanceData
                RG = Registry.PerformanceData
            Case RegistryHive.Users
                RG = Registry.Users
        End Select

        Dim WriteResults As Microsoft.Win32.RegistryKey
        Try
            ' Opens the key read-only because no writable flag is passed. A missing key gives
            ' Nothing rather than an exception.
            WriteResults = RG.OpenSubKey(Key)
            If Not WriteResults Is Nothing Then
                readRegValue = WriteResults.GetValue(ValueName)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Two round types match when they are equal, or when one is OMNILEVEL_BRACKET and the other is
    ''' WINNERS_BRACKET or CONSOLATION_BRACKET. For example, (OMNILEVEL_BRACKET,
    ''' CONSOLATION_BRACKET) gives True, while (OMNILEVEL_BRACKET, POOL) gives False.
    ''' </summary>
    Public Function isSameRoundType(ByVal pTypeA As ROUND_TYPE, ByVal pTypeB As ROUND_TYPE) As Boolean
        Dim result As Boolean = False
        If pTypeA = pTypeB Then
            result = True
        ElseIf (pTypeA = ROUND_TYPE.OMNILEVEL_BRACKET) Or (pTypeB = ROUND_TYPE.OMNILEVEL_BRACKET) Then
            ' Both sides are tested here because either argument may be the OMNILEVEL one. The
            ' check is symmetric, so the order of the arguments does not change the result.
            If (pTypeA = ROUND_TYPE.CONSOLATION_BRACKET) Or (pTypeA = ROUND_TYPE.WINNERS_BRACKET) _
            Or (pTypeB = ROUND_TYPE.CONSOLATION_BRACKET) Or (pTypeB = ROUND_TYPE.WINNERS_BRACKET) Then
                result = True
            End If
        End If
        Return result
    End Function

    ''' <summary>
    ''' Shows every game in the round as one line, "home vs. away", using the plain (non-display)
    ''' team strings so that placeholders such as "[Winner of #3]" appear. Scheduled games also get
    ''' their slot time in the short general date/time format.
    ''' </summary>
    Public Sub msgBoxGameCollection(ByVal pRG As RoundGames)
        Dim g As Game
        Dim ts As String = ""
        For Each g In pRG
            ts &= getHomeTeamString( _
                pRG.getDivision(), g) & " vs. " & getAwayTeamString(pRG.getDivision(), g)
            If g.isScheduled Then
                ts &= "  " & g.getTimeSlot.getTime.ToString("g")
            End If
            ts &= vbCrLf
        Next

        MsgBox(ts)
    End Sub

    ''' <summary>
    ''' Writes Value under SubKeyName in the chosen hive and creates the subkey when it is missing.
    ''' It returns True on success and False on any exception, such as access denied or an unlisted
    ''' hive leaving RG as Nothing.
    ''' </summary>
    Function writeRegValue(ByVal ParentKeyHive As Microsoft.Win32.RegistryHive, ByVal SubKeyName As String, ByVal ValueName As String, ByVal Value As Object) As Boolean
        Try
            Dim RG As Microsoft.Win32.RegistryKey
            Select Case ParentKeyHive
                Case RegistryHive.ClassesRoot
                    RG = Registry.ClassesRoot
                Case RegistryHive.CurrentConfig
                    RG = Registry.CurrentConfig
                Case RegistryHive.CurrentUser
                    RG = Registry.CurrentUser
                Case RegistryHive.DynData
                    RG = Registry.DynData
                Case RegistryHive.LocalMachine
                    RG = Registry.LocalMachine
                Case RegistryHive.PerformanceData
                    RG = Registry.PerformanceData
                Case RegistryHive.Users
                    RG = Registry.Users
            End Select
            Dim WriteResults As Microsoft.Win32.RegistryKey
            ' Opened writable (second argument True); without this flag SetValue would throw.
            ' Nothing is returned when the key is absent, which triggers the CreateSubKey path
            ' below.
            WriteResults = RG.OpenSubKey(SubKeyName, True)
            If WriteResults Is Nothing Then
                WriteResults = RG.CreateSubKey(SubKeyName)
            End If
            WriteResults.SetValue(ValueName, Value)
            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' A number is even when halving it, truncating and doubling gives it back. For example, 7
    ''' gives Int(3.5)*2 = 6, which differs, so 7 is odd. 8 gives 8, so 8 is not odd. Int floors, so
    ''' -3 gives Int(-1.5)*2 = -4 and is reported odd.
    ''' </summary>
    Public Function isOdd(ByVal pNum As Short) As Boolean
        isOdd = True
        If Int(pNum / 2) * 2 = pNum Then
            isOdd = False
        End If
    End Function


    ''' <summary>
    ''' Turns a placement into ordinal text. Zero means no placement and gives "---". Places 4
    ''' through 20 always take "th", which covers 11, 12 and 13. Otherwise the last digit picks the
    ''' suffix: 1 gives "1st", 22 gives "22nd", 33 gives "33rd", 45 gives "45th".
    ''' </summary>
    Public Function getPlacementSuffixString(ByVal pPlace As Short) As String
        If pPlace = 0 Then
            getPlacementSuffixString = "---"
        ElseIf pPlace >= 4 And pPlace <= 20 Then
            getPlacementSuffixString = CStr(pPlace) & "th"
        ElseIf pPlace Mod 10 = 1 Then
            getPlacementSuffixString = CStr(pPlace) & "st"
        ElseIf pPlace Mod 10 = 2 Then
            getPlacementSuffixString = CStr(pPlace) & "nd"
        ElseIf pPlace Mod 10 = 3 Then
            getPlacementSuffixString = CStr(pPlace) & "rd"
        Else
            getPlacementSuffixString = CStr(pPlace) & "th"
        End If
    End Function

    ''' <summary>
    ''' Shuffles the list in place. Each of the first Count/2 positions is swapped with a randomly
    ''' chosen different position, so later items move only when they are picked as y. Count/2 is
    ''' assigned to a Short with banker's rounding: 5 items give 2.5, which rounds to 2 passes, and
    ''' 3 items give 1.5, which rounds to 2. An empty or one-item list makes no passes.
    ''' </summary>
    Public Sub randomizeArrayList(ByVal pArray As ArrayList)
        Dim x As Short
        Dim y As Short
        Dim z As Short
        Dim tempItem As Object
        Dim loopsTotal As Short

        loopsTotal = pArray.Count / 2

        ' Reseeds the VB random generator from the system timer before each shuffle.
        Randomize()
        For x = 0 To loopsTotal - 1
            y = Int(Rnd() * pArray.Count)
            ' Redraws until y differs from x, so every pass really swaps two distinct entries.
            ' This needs at least two items, which the pass count guarantees.
            While y = x
                y = Int(Rnd() * pArray.Count)
            End While
            tempItem = pArray.Item(x)
            pArray.Item(x) = pArray.Item(y)
            pArray.Item(y) = tempItem
        Next x

    End Sub

    ''' <summary>
    ''' Appends every item of pSource to the end of pTarget in order, without keys. VB Collections
    ''' are 1-based, so the index runs from 1 to Count. Duplicates are kept, and pSource is left
    ''' unchanged.
    ''' </summary>
    Public Sub mergeCollections(ByVal pTarget As Collection, ByVal pSource As Collection)
        Dim i As Short
        For i = 1 To pSource.Count
            pTarget.Add(pSource.Item(i))
        Next

    End Sub

    Public Function isSameDay(ByVal pTimeSlotA As TimeSlot, ByVal pTimeSlotB As TimeSlot) As Boolean
        ' Compares only the calendar dates of the two slot times, so 09:00 and 21:00 on the same
        ' day match.
        isSameDay = pTimeSlotA.getTime.Date.Equals(pTimeSlotB.getTime.Date)
    End Function

    ''' <summary>
    ''' Gives the user-facing phrase for a round type. A value not listed leaves the result Nothing.
    ''' </summary>
    Public Function getRoundTypeString(ByVal pType As ROUND_TYPE) As String
        If pType = ROUND_TYPE.WINNERS_BRACKET Then
            getRoundTypeString = "winners bracket"
        ElseIf pType = ROUND_TYPE.CONSOLATION_BRACKET Then
            getRoundTypeString = "consolation bracket"
        ElseIf pType = ROUND_TYPE.OMNILEVEL_BRACKET Then
            getRoundTypeString = "bracket play"
        ElseIf pType = ROUND_TYPE.POOL Then
            getRoundTypeString = "pool play"
        ElseIf pType = ROUND_TYPE.UNDEFINED Then
            getRoundTypeString = "either bracket or pool play"
        End If
    End Function

    ''' <summary>
    ''' Takes the state as a Short and compares it against GAME_STATE members. Any value that
    ''' matches none of them returns Nothing.
    ''' </summary>
    Public Function getGameStateString(ByVal pState As Short) As String
        If pState = GAME_STATE.UNPLAYED Then
            getGameStateString = "Unplayed"
        ElseIf pState = GAME_STATE.NO_GAME Then
            getGameStateString = "No Game"
        ElseIf pState = GAME_STATE.TIE Then
            getGameStateString = "Tie"
        ElseIf pState = GAME_STATE.AWAY_WIN Then
            getGameStateString = "Away Win"
        ElseIf pState = GAME_STATE.HOME_WIN Then
            getGameStateString = "Home Win"
        ElseIf pState = GAME_STATE.BYE Then
            getGameStateString = "BYE"
        End If
    End Function

    ''' <summary>
    ''' Decides whether a game is a bracket BYE, meaning its bracket node needs no play time. A
    ''' Nothing game counts as a BYE. A division without a bracket, or a game with no node in the
    ''' bracket (for example a pool game), gives False.
    ''' </summary>
    Public Function isTrueBYEGame(ByVal pDivision As Division, ByVal pGame As Game) As Boolean
        Dim currentNode As BracketNode
        If pGame Is Nothing Then
            Return True
        End If
        If pDivision.hasBracket Then
            currentNode = pDivision.getBracket.getNodeForGame(pGame)
        End If
        ' When hasBracket is False the assignment above is skipped and currentNode stays Nothing,
        ' which routes it to False.
        If currentNode Is Nothing Then
            Return False
        Else
            Return Not pDivision.getBracket.requiresPlayTime(currentNode)
        End If
    End Function

    ''' <summary>
    ''' Labels a game by where it sits. A game with no bracket node (or a division without a
    ''' bracket) is named after its pool. A bracket node on level 1 is "Winners", and any other
    ''' level is "Consolation".
    ''' </summary>
    Public Function getGameTypeString(ByVal pDivision As Division, ByVal pGame As Game) As String
        Dim currentNode As BracketNode
        If pDivision.hasBracket Then
            currentNode = pDivision.getBracket.getNodeForGame(pGame)
        End If
        If currentNode Is Nothing Then
            getGameTypeString = pDivision.getPoolManager.getPool(pGame).Name
        ElseIf currentNode.getLevelId = 1 Then
            getGameTypeString = "Winners"
        Else
            getGameTypeString = "Consolation"
        End If
    End Function

    ''' <summary>
    ''' Checks the path with File.Exists and optionally tells the user when it is missing. The
    ''' message is shown only when pShowMessages is True, so callers can probe silently.
    ''' </summary>
    Public Function doesFileExist(ByVal pFile As String, ByVal pShowMessages As Boolean) As Boolean
        doesFileExist = True
        If Not File.Exists(pFile) Then
            If pShowMessages Then
                MessageBox.Show("The file " & pFile & " does not exist.")
            End If
            doesFileExist = False
        End If
    End Function

    Public Function prepareForDB(ByVal pString As String) As String
        ' Doubles every apostrophe so the text can sit inside a single-quoted SQL literal. For
        ' example, O'Neil becomes O''Neil.
        Return Replace(pString, "'", "''")
    End Function

    ''' <summary>
    ''' Returns the assigned home team's name. Otherwise it finds the game's bracket node and uses
    ''' whichever slot, top or bottom, the node marks as home, through the display variant that adds
    ''' scores and fallback tracing. It assumes the division has a bracket that holds the game.
    ''' </summary>
    Public Function getHomeTeamStringForDisplay(ByVal pDivision As Division, ByVal pGame As Game) As String
        Dim currentNode As BracketNode
        If pGame.getHomeTeam IsNot Nothing Then
            Return pGame.getHomeTeam.Name
        Else
            currentNode = pDivision.getBracket.getNodeForGame(pGame)
            If currentNode.isTopTeamAtHome() Then
                Return getTopTeamStringForDisplay(pDivision, currentNode)
            Else
                Return getBottomTeamStringForDisplay(pDivision, currentNode)
            End If
        End If
    End Function

    ''' <summary>
    ''' Tries the bracket text first, with name, score or placeholder. When that yields an empty
    ''' string, it walks back through unplayed predecessors to name the game that will actually
    ''' supply the team.
    ''' </summary>
    Public Function getTopTeamStringForDisplay(ByVal pDivision As Division, ByVal pNode As BracketNode) As String
        Dim result As String
        result = getTopTeamStringForBracket(pDivision, pNode)
        If result = "" Then
            result = getTopTeamStringFromLastPlayable(pDivision, pNode)
        End If
        getTopTeamStringForDisplay = result
    End Function
    ''' <summary>
    ''' Mirror of getHomeTeamStringForDisplay. When the node says the bottom team is at home, the
    ''' away team is the top slot, so the top string is used.
    ''' </summary>
    Public Function getAwayTeamStringForDisplay(ByVal pDivision As Division, ByVal pGame As Game) As String
        Dim currentNode As BracketNode
        If pGame.getAwayTeam IsNot Nothing Then
            Return pGame.getAwayTeam.Name
        Else
            currentNode = pDivision.getBracket.getNodeForGame(pGame)
            If currentNode.isBottomTeamAtHome() Then
                Return getTopTeamStringForDisplay(pDivision, currentNode)
            Else
                Return getBottomTeamStringForDisplay(pDivision, currentNode)
            End If
        End If
    End Function

    ''' <summary>
    ''' Bottom-slot counterpart of getTopTeamStringForDisplay, with the same fallback when the
    ''' bracket text is empty.
    ''' </summary>
    Public Function getBottomTeamStringForDisplay(ByVal pDivision As Division, ByVal pNode As BracketNode) As String
        Dim result As String
        result = getBottomTeamStringForBracket(pDivision, pNode)
        If result = "" Then
            result = getBottomTeamStringFromLastPlayable(pDivision, pNode)
        End If
        getBottomTeamStringForDisplay = result
    End Function

    Public Function getTopTeamStringFromLastPlayable(ByVal pDivision As Division, ByVal pNode As BracketNode) As String
        getTopTeamStringFromLastPlayable = getTeamStringFromLastPlayable(pDivision, pNode, True)
    End Function

    Public Function getBottomTeamStringFromLastPlayable(ByVal pDivision As Division, ByVal pNode As BracketNode) As String
        getBottomTeamStringFromLastPlayable = getTeamStringFromLastPlayable(pDivision, pNode, False)
    End Function

    ''' <summary>
    ''' Recursive worker for the FromLastPlayable pair. pTop picks which predecessor side to follow.
    ''' The walk skips predecessor nodes that need no play time until it reaches one that does, then
    ''' names that game as "[Winner of #id]" or "[Loser of #id]". An empty string means nothing
    ''' could be traced.
    ''' </summary>
    Private Function getTeamStringFromLastPlayable(ByVal pDivision As Division, ByVal pNode As BracketNode, ByVal pTop As Boolean) As String
        Dim PredecessorNode As BracketNode
        Dim lResult As String = ""

        If pTop Then
            PredecessorNode = pNode.getPreviousTopNode
        Else
            PredecessorNode = pNode.getPreviousBottomNode
        End If

        ' A first-round node has no predecessor. Its own plain team string is used only if this
        ' node is itself a played game; otherwise the result stays empty.
        If PredecessorNode Is Nothing Then
            If pDivision.getBracket.requiresPlayTime(pNode) Then
                If pTop Then
                    lResult = getTopTeamString(pDivision, pNode)
                Else
                    lResult = getBottomTeamString(pDivision, pNode)
                End If
            End If
        Else
            If pDivision.getBracket.requiresPlayTime(PredecessorNode) Then
                ' Whether this node is the predecessor's winner destination decides the wording.
                ' For example, if game #4 sends its winner here, the text is "[Winner of #4]";
                ' otherwise this node takes #4's loser.
                If PredecessorNode.getWinnerNode.getSequenceId = pNode.getSequenceId Then
                    lResult = "[Winner of #" & PredecessorNode.getGame.getID & "]"
                Else
                    lResult = "[Loser of #" & PredecessorNode.getGame.getID & "]"
                End If
            Else
                ' The predecessor needs no play time and both of its slots are filled. Whichever
                ' team now sits on this node is then the one that advanced, and its name is
                ' returned.
                If PredecessorNode.getBottomTeam IsNot Nothing And _
                    PredecessorNode.getTopTeam IsNot Nothing Then
                    'I don't think it matters that you return the bottom first, since by definition
                    'you can't have different teams at the same node.
                    If pNode.getBottomTeam IsNot Nothing Then
                        lResult = pNode.getBottomTeam.Name
                    ElseIf pNode.getTopTeam IsNot Nothing Then
                        lResult = pNode.getTopTeam.Name
                    End If
                Else
                    ' The predecessor is an unplayed node still missing a team. The walk continues
                    ' through its top side and, if that traces nothing, through its bottom side.
                    lResult = getTeamStringFromLastPlayable(pDivision, PredecessorNode, True)

                    If lResult = "" Then
                        lResult = getTeamStringFromLastPlayable(pDivision, PredecessorNode, False)
                    End If
                End If
            End If
        End If

        Return lResult
    End Function

    ''' <summary>
    ''' Handles a first-round pool node that was created as a BYE and is no longer drawn
    ''' (mustDisplay is False). In that case the name comes from that hidden predecessor instead of
    ''' this node: its top string, or its bottom string when the top is "BYE". Every other case
    ''' returns an empty string. pHome True follows the top predecessor.
    ''' </summary>
    Private Function overrideForPoolBYENotDrawn(ByVal pDivision As Division, ByVal pNode As BracketNode, ByVal pHome As Boolean) As String
        Dim lResult As String = ""
        Dim lPredecessorNode As BracketNode
        'special case where we need to call a node a pool node even though the graphics
        'data says it doesn't have pool play (which means that the graphics BYE existed
        'because we decided to do it that way when generating round 1.
        If pHome Then
            lPredecessorNode = pNode.getPreviousTopNode
        Else
            lPredecessorNode = pNode.getPreviousBottomNode
        End If

        If (lPredecessorNode IsNot Nothing) Then
            If Not lPredecessorNode.getGraphics.mustDisplay Then
                'This is a node that was generated as a BYE, and vanished as new rounds
                'were generated.
                If lPredecessorNode.isFromPool Then
                    lResult = getTopTeamString(pDivision, lPredecessorNode)
                    If (lResult = "BYE") Then
                        lResult = getBottomTeamString(pDivision, lPredecessorNode)
                    End If
                End If
            End If
        End If

        Return lResult
    End Function

    ''' <summary>
    ''' Text for the top slot of a bracket drawing. An assigned team shows its name, with ":  score"
    ''' once either score is nonzero, e.g. "Hawks:  3". A pool-fed slot shows "[#2 from Pool A]", or
    ''' "BYE" when no pool is set. A slot fed from another bracket level names only the loser feed.
    ''' Winner feeds and same-level feeds are left empty so the override and display fallbacks can
    ''' fill them.
    ''' </summary>
    Public Function getTopTeamStringForBracket(ByVal pDivision As Division, ByVal pNode As BracketNode) As String
        If pNode.getTopTeam Is Nothing Then
            If pNode.isFromPool Then 'FromPool says that it's a pool node, but a pool node with no pool designated 
                '(from pool - pPool = 0)
                'is a bye.
                If (pNode.getPreviousTopPool IsNot Nothing) Then
                    Dim lPool As Pool = pNode.getPreviousTopPool
                    getTopTeamStringForBracket = "[#" & pNode.getPreviousTopPoolRank & " from " & lPool.Name & "]"
                Else
                    getTopTeamStringForBracket = "BYE"
                End If
            Else
                If isTopTeamABYE(pDivision, pNode) Then
                    getTopTeamStringForBracket = "BYE"
                Else
                    Dim lNode As BracketNode
                    lNode = pNode.getPreviousTopNode

                    ' Only a predecessor with a lower level id produces text here. For any other
                    ' predecessor, the function result is never assigned and stays Nothing.
                    If lNode.getLevelId < pNode.getLevelId Then
                        If lNode.getWinnerNode.getSequenceId = pNode.getSequenceId Then
                            getTopTeamStringForBracket = "" 'losers don't evolve
                        ElseIf isTrueBYEGame(pDivision, lNode.getGame) Then
                            getTopTeamStringForBracket = "BYE"
                        Else
                            getTopTeamStringForBracket = "[Loser of #" & lNode.getGame.getID & "]"
                        End If
                    End If
                End If

                ' In VB, Nothing compares equal to "", so both an unassigned result and the
                ' explicit empty winner case reach the pool-BYE override.
                If (getTopTeamStringForBracket = "") Then
                    getTopTeamStringForBracket = overrideForPoolBYENotDrawn(pDivision, pNode, True)
                End If
            End If
        Else
            ' The score is added only when at least one side has scored. A 0–0 node shows the bare
            ' name, because zeros there cannot be told apart from an unplayed game.
            If Not (pNode.getBottomScore() = 0 And pNode.getTopScore() = 0) Then
                getTopTeamStringForBracket = pNode.getTopTeam.Name & ":  " & Format(pNode.getTopScore, "#0")
            Else
                getTopTeamStringForBracket = pNode.getTopTeam.Name
            End If
        End If
    End Function

    ''' <summary>
    ''' Bottom-slot mirror of getTopTeamStringForBracket. Here the empty-result override sits after
    ''' the pool branch, but the pool branch always sets non-empty text, so the behaviour is the
    ''' same.
    ''' </summary>
    Public Function getBottomTeamStringForBracket(ByVal pDivision As Division, ByVal pNode As BracketNode) As String
        If pNode.getBottomTeam Is Nothing Then
            If pNode.isFromPool Then 'FromPool says that it's a pool node, but a pool node with no pool designated 
                '(from pool - pPool = 0)
                'is a bye.
                If (pNode.getPreviousBottomPool IsNot Nothing) Then
                    Dim lPool As Pool = pNode.getPreviousBottomPool
                    getBottomTeamStringForBracket = "[#" & pNode.getPreviousBottomPoolRank & " from " & lPool.Name & "]"
                Else
                    getBottomTeamStringForBracket = "BYE"
                End If
            Else
                If isBottomTeamABYE(pDivision, pNode) Then
                    getBottomTeamStringForBracket = "BYE"
                Else
                    Dim lNode As BracketNode
                    lNode = pNode.getPreviousBottomNode

                    If lNode.getLevelId < pNode.getLevelId Then
                        If lNode.getWinnerNode.getSequenceId = pNode.getSequenceId Then
                            getBottomTeamStringForBracket = "" 'losers don't evolve
                        ElseIf isTrueBYEGame(pDivision, lNode.getGame) Then
                            getBottomTeamStringForBracket = "BYE"
                        Else
                            getBottomTeamStringForBracket = "[Loser of #" & lNode.getGame.getID & "]"
                        End If
                    End If
                End If
            End If
            If (getBottomTeamStringForBracket = "") Then
                getBottomTeamStringForBracket = overrideForPoolBYENotDrawn(pDivision, pNode, False)
            End If
        Else
            If Not (pNode.getBottomScore() = 0 And pNode.getTopScore() = 0) Then
                getBottomTeamStringForBracket = pNode.getBottomTeam.Name & ":  " & Format(pNode.getBottomScore, "#0")
            Else
                getBottomTeamStringForBracket = pNode.getBottomTeam.Name
            End If
        End If
    End Function

    ''' <summary>
    ''' Builds the HTML table cell or cells for the top slot. An assigned team is printed larger and
    ''' made bold when it won. When any score is nonzero, the cell is closed and a right-aligned
    ''' score cell is opened; Str puts a leading space before non-negative numbers. An unassigned
    ''' slot uses the bracket text, and falls back to tracing earlier games only when that text is
    ''' empty and the predecessor node is hidden. The trailing "&lt;BR&gt;&lt;/TD&gt;" closes
    ''' whichever cell is open last.
    ''' </summary>
    Public Function getTopTeamStringForHTML(ByVal pDivision As Division, ByVal pNode As BracketNode) As String
        getTopTeamStringForHTML = "<TD STYLE=""white-space: nowrap;"">"

        If pNode.getTopTeam IsNot Nothing Then
            getTopTeamStringForHTML &= "<FONT SIZE=+1>"
            If pNode.isTopWinner() Then
                getTopTeamStringForHTML &= "<B> " & pNode.getTopTeam.Name & " </B>"
            Else
                getTopTeamStringForHTML &= pNode.getTopTeam.Name
            End If
            getTopTeamStringForHTML &= "</FONT>"

            If Not (pNode.getTopScore() = 0 And pNode.getBottomScore() = 0) Then
                getTopTeamStringForHTML &= "</TD><TD ALIGN=RIGHT>" & Str(pNode.getTopScore)
            End If
        Else
            Dim lTopString As String = getTopTeamStringForBracket(pDivision, pNode)
            Dim lPredecessor As BracketNode
            lPredecessor = pNode.getPreviousTopNode

            If (lPredecessor IsNot Nothing) Then
                If lTopString.Equals("") Then
                    If Not lPredecessor.getGraphics.mustDisplay Then
                        lTopString = getTopTeamStringFromLastPlayable(pDivision, pNode)
                    End If
                End If
            End If

            getTopTeamStringForHTML &= lTopString
        End If

        getTopTeamStringForHTML &= "<BR></TD>"
    End Function

    ''' <summary>
    ''' Bottom-slot mirror of getTopTeamStringForHTML, with the same cell layout and the same
    ''' hidden-predecessor fallback.
    ''' </summary>
    Public Function getBottomTeamStringForHTML(ByVal pDivision As Division, ByVal pNode As BracketNode) As String
        getBottomTeamStringForHTML = "<TD STYLE=""white-space: nowrap;"">"

        If pNode.getBottomTeam IsNot Nothing Then
            getBottomTeamStringForHTML &= "<FONT SIZE=+1>"
            If pNode.isBottomWinner() Then
                getBottomTeamStringForHTML &= "<B> " & pNode.getBottomTeam.Name & " </B>"
            Else
                getBottomTeamStringForHTML &= pNode.getBottomTeam.Name
            End If
            getBottomTeamStringForHTML &= "</FONT>"

            If Not (pNode.getTopScore() = 0 And pNode.getBottomScore() = 0) Then
                getBottomTeamStringForHTML &= "</TD><TD ALIGN=RIGHT>" & Str(pNode.getBottomScore)
            End If
        Else
            Dim lBottomString As String = getBottomTeamStringForBracket(pDivision, pNode)
            Dim lPredecessor As BracketNode

            lPredecessor = pNode.getPreviousBottomNode

            If (Not lPredecessor Is Nothing) Then
                If lBottomString.Equals("") Then
                    If Not lPredecessor.getGraphics.mustDisplay Then
                        lBottomString = getBottomTeamStringFromLastPlayable(pDivision, pNode)
                    End If
                End If
            End If

            getBottomTeamStringForHTML &= lBottomString
        End If

        getBottomTeamStringForHTML &= "<BR></TD>"
    End Function

    ''' <summary>
    ''' Recursive test for whether the top slot can never receive a team. An assigned team is never
    ''' a BYE. A pool-fed slot is a BYE only when no pool is set. A slot with no predecessor is a
    ''' BYE. A winner feed is a BYE only if both of the predecessor's slots are BYEs. A loser feed
    ''' is a BYE if either slot is, because a game against a BYE has no loser.
    ''' </summary>
    Public Function isTopTeamABYE(ByVal pDivision As Division, ByVal pNode As BracketNode) As Boolean
        Dim lResult As Boolean = False

        If pNode IsNot Nothing Then
            If pNode.getTopTeam Is Nothing Then
                If pNode.isFromPool Then
                    If (pNode.getPreviousTopPool Is Nothing) Then
                        lResult = True
                    End If
                Else
                    Dim lNode As BracketNode = pNode.getPreviousTopNode

                    If lNode Is Nothing Then
                        lResult = True
                    ElseIf lNode.getWinnerNode.getSequenceId = pNode.getSequenceId Then
                        If isTopTeamABYE(pDivision, lNode) And isBottomTeamABYE(pDivision, lNode) Then
                            lResult = True
                        End If
                    ElseIf isTopTeamABYE(pDivision, lNode) Or isBottomTeamABYE(pDivision, lNode) Then
                        lResult = True
                    End If
                End If
            End If
        End If
        Return lResult
    End Function

    ''' <summary>
    ''' Bottom-slot mirror of isTopTeamABYE, recursing through the bottom predecessor with the same
    ''' winner-feed and loser-feed rules.
    ''' </summary>
    Public Function isBottomTeamABYE(ByVal pDivision As Division, ByVal pNode As BracketNode) As Boolean
        Dim lResult As Boolean = False

        If pNode IsNot Nothing Then
            If pNode.getBottomTeam Is Nothing Then
                If pNode.isFromPool Then
                    If (pNode.getPreviousBottomPool Is Nothing) Then
                        lResult = True
                    End If
                Else
                    Dim lNode As BracketNode = pNode.getPreviousBottomNode

                    If lNode Is Nothing Then
                        lResult = True
                    ElseIf lNode.getWinnerNode.getSequenceId = pNode.getSequenceId Then
                        If isTopTeamABYE(pDivision, lNode) And isBottomTeamABYE(pDivision, lNode) Then
                            lResult = True
                        End If
                    ElseIf isTopTeamABYE(pDivision, lNode) Or isBottomTeamABYE(pDivision, lNode) Then
                        lResult = True
                    End If
                End If
            End If
        End If
        Return lResult
    End Function


    ''' <summary>
    ''' Plain counterpart of getHomeTeamStringForDisplay. It gives no scores and no fallback
    ''' tracing, and names winner feeds directly as "[Winner of #id]".
    ''' </summary>
    Public Function getHomeTeamString(ByVal pDivision As Division, ByVal pGame As Game) As String
        Dim currentNode As BracketNode
        If pGame.getHomeTeam() IsNot Nothing Then
            Return pGame.getHomeTeam.Name
        Else
            currentNode = pDivision.getBracket.getNodeForGame(pGame)
            If currentNode.isTopTeamAtHome Then
                Return getTopTeamString(pDivision, currentNode)
            Else
                Return getBottomTeamString(pDivision, currentNode)
            End If
        End If
    End Function

    ''' <summary>
    ''' Plain top-slot text. It gives the team name, a pool placeholder, "BYE", "[Winner of #id]" or
    ''' "[Loser of #id]". If isTopTeamABYE is False for a non-pool slot, a predecessor must exist,
    ''' because a missing predecessor would already have made it a BYE; so lNode below is never
    ''' Nothing.
    ''' </summary>
    Public Function getTopTeamString(ByVal pDivision As Division, ByVal pNode As BracketNode) As String
        If pNode.getTopTeam Is Nothing Then
            If pNode.isFromPool Then 'FromPool says that it's a pool node, but a pool node with no pool designated 
                '(from pool - pPool = 0)
                'is really a BYE.
                If (pNode.getPreviousTopPool IsNot Nothing) Then
                    Dim lPool As Pool = pNode.getPreviousTopPool
                    getTopTeamString = "[#" & pNode.getPreviousTopPoolRank & " from " & lPool.Name & "]"
                Else
                    getTopTeamString = "BYE"
                End If
            Else
                If isTopTeamABYE(pDivision, pNode) Then
                    getTopTeamString = "BYE"
                Else
                    Dim lNode As BracketNode
                    lNode = pNode.getPreviousTopNode

                    If lNode.getWinnerNode.getSequenceId = pNode.getSequenceId Then
                        getTopTeamString = "[Winner of #" & lNode.getGame.getID & "]"
                    Else
                        ' A loser feed from a game that needs no play time has no loser to send,
                        ' so it reads as "BYE" instead of "[Loser of #id]".
                        If isTrueBYEGame(pDivision, lNode.getGame) Then
                            getTopTeamString = "BYE"
                        Else
                            getTopTeamString = "[Loser of #" & lNode.getGame.getID & "]"
                        End If
                    End If
                End If
            End If
        Else
            getTopTeamString = pNode.getTopTeam.Name
        End If
    End Function

    ''' <summary>
    ''' Plain away-team text. When the node marks the bottom team as home, the top slot is the away
    ''' side.
    ''' </summary>
    Public Function getAwayTeamString(ByVal pDivision As Division, ByVal pGame As Game) As String
        Dim currentNode As BracketNode
        If pGame.getAwayTeam IsNot Nothing Then
            Return pGame.getAwayTeam.Name
        Else
            currentNode = pDivision.getBracket.getNodeForGame(pGame)
            If currentNode.isBottomTeamAtHome() Then
                Return getTopTeamString(pDivision, currentNode)
            Else
                Return getBottomTeamString(pDivision, currentNode)
            End If
        End If
    End Function

    ''' <summary>
    ''' Bottom-slot mirror of getTopTeamString, with the same precedence: assigned name, then pool
    ''' placeholder, then BYE, then winner or loser of the predecessor game.
    ''' </summary>
    Public Function getBottomTeamString(ByVal pDivision As Division, ByVal pNode As BracketNode) As String
        If pNode.getBottomTeam Is Nothing Then
            If pNode.isFromPool Then 'FromPool says that it's a pool node, but a pool node with no pool designated 
                '(from pool - pPool = 0)
                'is really a BYE.
                If (pNode.getPreviousBottomPool IsNot Nothing) Then
                    Dim lPool As Pool = pNode.getPreviousBottomPool
                    getBottomTeamString = "[#" & pNode.getPreviousBottomPoolRank & " from " & lPool.Name & "]"
                Else
                    getBottomTeamString = "BYE"
                End If
            Else
                If isBottomTeamABYE(pDivision, pNode) Then
                    getBottomTeamString = "BYE"
                Else
                    Dim lNode As BracketNode
                    lNode = pNode.getPreviousBottomNode

                    If lNode.getWinnerNode.getSequenceId = pNode.getSequenceId Then
                        getBottomTeamString = "[Winner of #" & lNode.getGame.getID & "]"
                    Else
                        If isTrueBYEGame(pDivision, lNode.getGame) Then
                            getBottomTeamString = "BYE"
                        Else
                            getBottomTeamString = "[Loser of #" & lNode.getGame.getID & "]"
                        End If
                    End If
                End If
            End If
        Else
            getBottomTeamString = pNode.getBottomTeam.Name
        End If
    End Function

    ''' <summary>
    ''' Returns the system metric at index 21 as a Short.
    ''' </summary>
    Public Function getScrollBarWidth() As Short
        getScrollBarWidth = GetSystemMetrics(21)
    End Function

    ''' <summary>
    ''' Returns the system metric at index 20 as a Short.
    ''' </summary>
    Public Function getScrollBarHeight() As Short
        getScrollBarHeight = GetSystemMetrics(20)
    End Function

    ''' <summary>
    ''' The number in the box, read from its Text as ZoomButton_Click reads the zoom box, so a typed
    ''' entry that has not yet been committed is used. It is committed to Value, held to the box's
    ''' Minimum and Maximum, as the box does when focus leaves it; a text that is no number leaves
    ''' Value as it is.
    ''' </summary>
    Public Function getTypedValue(ByVal pBox As NumericUpDown) As Decimal
        If IsNumeric(pBox.Text) Then pBox.Value = Math.Min(Math.Max(CDec(pBox.Text), pBox.Minimum), pBox.Maximum)
        Return pBox.Value
    End Function

    ''' <summary>
    ''' Checks whether a new field opening may be added. It has no declared return type, so it
    ''' returns an Object holding a Boolean. The opening is rejected if it holds no time slots, if
    ''' it overlaps an existing opening on the same field (unless the field is the undefined
    ''' location), or if it overlaps a TBD slot already moved onto this field. Each rejection is
    ''' explained to the user in a message box.
    ''' </summary>
    Public Function validateOpening(ByVal pOpening As FieldOpening, ByVal pAllFields As FieldCollection, ByVal pDivision As Division)
        Dim i As Integer
        Dim oResult As Object
        Dim lMessage As String
        oResult = True
        If pOpening.getNumberOfTimeSlots > 0 Then
            i = 0
            If Not pOpening.Field.isUndefinedLocation() Then
                ' Stops at the first intersecting opening without incrementing i. That leaves i
                ' pointing at the conflicting entry, which the message below reads.
                Do While (pOpening.Field.getFieldOpenings().Count > i) And oResult
                    If pOpening.Field.getFieldOpenings().Item(i).doesIntersect(pOpening) Then
                        oResult = False
                    Else
                        i = i + 1
                    End If
                Loop
            End If

            If Not oResult Then
                'give them choice of making a whole day open or having
                'a list of start/stop times for each day if more than 1 day is specified
                lMessage = Format(pOpening.SlotDate, "Short Date") & ": '" & Format(pOpening.OpenTime, "Medium Time")
                lMessage &= "' to '" & Format(pOpening.CloseTime, "Medium Time")
                lMessage &= "' cannot be added"
                ' Openings tied to a round (Round > 0) name that round and its division, so the
                ' user can find the clash.
                If pOpening.Field.getFieldOpenings().Item(i).Round > 0 Then
                    lMessage &= vbCr & "because it overlaps an existing entry in round " & pOpening.Field.getFieldOpenings().Item(i).Round
                    lMessage &= " in " & pOpening.Field.getFieldOpenings.Item(i).getDivision.Name & "."
                Else
                    lMessage &= vbCr & "because it overlaps an existing entry."
                End If
                MsgBox(lMessage, MsgBoxStyle.OKOnly, pOpening.Field.Name & " - Time Conflict")
            End If
        Else
            oResult = False
            lMessage = "This entry does not contain enough time to create a new time slot."
            ' The game length is shown as H:MM. For example, a 75-minute game reads "1:15".
            lMessage &= vbCr & "Your open and close times must contain at least " & CStr(pDivision.getGameLength.Hours) & ":" & Format(pDivision.getGameLength.Minutes, "00") & "."
            MsgBox(lMessage, MsgBoxStyle.OKOnly, "Not Enough Time For A Game")
        End If

        ' Runs only when the earlier checks passed. It scans every slot in the TBD openings whose
        ' field has been set to this opening's field, and models each one as an opening one game
        ' long, starting at the slot time.
        If oResult Then
            'check for TBD entries that the user has redefined as specific times but neglected to 
            'assign location(s)
            For Each lForLater As FieldOpening In pAllFields.ToBeDetermined.getFieldOpenings
                For Each lForLaterSlot As TimeSlot In lForLater.getTimeSlots
                    If Not (lForLaterSlot.getField.ID = -1) And lForLaterSlot.getField.ID = pOpening.Field.ID Then
                        Dim lRedefForLaterOpening As New FieldOpening()
                        lRedefForLaterOpening.Field = lForLaterSlot.getField()
                        lRedefForLaterOpening.setDivision(pDivision)
                        lRedefForLaterOpening.OpenTime = lForLaterSlot.getTime()
                        lRedefForLaterOpening.CloseTime = lForLaterSlot.getTime().Add(pDivision.getGameLength)
                        lRedefForLaterOpening.SlotDate = lForLaterSlot.getTime()
                        ' Every overlapping TBD slot shows its own message, so several conflicts
                        ' can produce several boxes while the result stays False.
                        If pOpening.doesIntersect(lRedefForLaterOpening) Then
                            oResult = False
                            MsgBox("Can't assign this location and time. You have already redefined a TBD time slot that overlaps this request.", MsgBoxStyle.OKOnly, "Can't Assign Location")
                        End If
                    End If
                Next
            Next
        End If
        Return oResult
    End Function


    ''' <summary>
    ''' True when any field has at least one winners-bracket, consolation-bracket or pool slot in
    ''' the given round for the division.
    ''' </summary>
    Private Function hasSlots(ByVal pRound As Short, ByVal pFields As FieldCollection, ByVal pDivision As Division) As Boolean
        Dim lField As Field
        Dim lCount As Short = 0
        For Each lField In pFields
            lCount += lField.getFieldOpenings.countTimeSlots(pRound, ROUND_TYPE.WINNERS_BRACKET, pDivision)
            lCount += lField.getFieldOpenings.countTimeSlots(pRound, ROUND_TYPE.CONSOLATION_BRACKET, pDivision)
            lCount += lField.getFieldOpenings.countTimeSlots(pRound, ROUND_TYPE.POOL, pDivision)
        Next
        Return lCount > 0
    End Function


    ''' <summary>
    ''' Scans every opening of the round for the division across all fields. Each date is joined
    ''' with its close time by formatting both as text and parsing the result back with CDate. The
    ''' comparison keeps the largest of these date-times, and the default Date (CDate(Nothing)) is
    ''' both the "nothing yet" marker and the result when no opening exists.
    ''' </summary>
    Public Function getRoundEndTime(ByVal pRound As Short, ByVal pFields As FieldCollection, ByVal pDivision As Division) As Date
        Dim lField As Field
        Dim lOpening As FieldOpening
        Dim lTest As Date
        Dim lResult As Date = CDate(Nothing)
        For Each lField In pFields
            For Each lOpening In lField.getFieldOpenings.getByRound(pRound, pDivision)
                lTest = CDate(Format(lOpening.SlotDate, "Short Date") & " " & Format(lOpening.CloseTime, "Medium Time"))
                ' A combined value that equals the default Date cannot be told apart from the
                ' empty marker, so it is overwritten by the next opening.
                If lResult = CDate(Nothing) Then
                    lResult = lTest
                ElseIf lResult.CompareTo(lTest) < 0 Then
                    lResult = lTest
                End If
            Next
        Next
        Return lResult
    End Function

    ''' <summary>
    ''' Removes one slot by splitting its parent opening. Every other slot becomes its own opening,
    ''' starting at the slot time and ending one game length later, with the parent's field,
    ''' division, round and round type. The parent opening is then removed from the field. For
    ''' example, with 60-minute games, slots at 9:00, 10:00 and 11:00 minus 10:00 become openings
    ''' 9:00–10:00 and 11:00–12:00.
    ''' </summary>
    Public Sub removeTimeSlot(ByVal pTimeSlot As TimeSlot)
        Dim lOpeningForRemoval As FieldOpening
        Dim lOpeningForReinsertion As FieldOpening
        Dim lSlotCollection As Collection
        ' The parent is looked up before anything changes, while the slot still belongs to it. If
        ' it is not found, the loop below fails on Nothing.
        Dim lParentOpening As FieldOpening = ivTournament.getFieldCollection.findFieldOpening(pTimeSlot)
        Dim lTimeSlots As New Collection
        For Each lSlot As TimeSlot In lParentOpening.getTimeSlots
            ' Compares by reference (Is), so only this exact slot object is dropped, even if
            ' another slot has the same time.
            If Not lSlot Is pTimeSlot Then
                lOpeningForReinsertion = New FieldOpening()
                lOpeningForReinsertion.Field = lParentOpening.Field()
                lOpeningForReinsertion.OpenTime = lSlot.getTime()
                lOpeningForReinsertion.SlotDate = lSlot.getTime()
                lOpeningForReinsertion.CloseTime = lSlot.getTime.Add(lParentOpening.getDivision.getGameLength)
                lOpeningForReinsertion.setDivision(lParentOpening.getDivision)
                lOpeningForReinsertion.Round = lParentOpening.Round
                lOpeningForReinsertion.setRoundType(lParentOpening.getRoundType)
                lSlotCollection = New Collection
                lSlotCollection.Add(lSlot)
                lOpeningForReinsertion.setTimeSlots(lSlotCollection)
                lParentOpening.Field.addOpening(lOpeningForReinsertion)
            End If
        Next
        ' Removed after the replacements are added. If pTimeSlot was the only slot, this simply
        ' deletes the opening.
        lParentOpening.Field.removeOpening(lParentOpening)

    End Sub

    ''' <summary>
    ''' Same scan as getRoundEndTime, but using each opening's open time. It keeps the earliest
    ''' combined date-time, or the default Date when the round has no openings.
    ''' </summary>
    Public Function getRoundStartTime(ByVal pRound As Short, ByVal pFields As FieldCollection, ByVal pDivision As Division) As Date
        Dim lField As Field
        Dim lOpening As FieldOpening
        Dim lTest As Date
        Dim lResult As Date = CDate(Nothing)
        For Each lField In pFields
            For Each lOpening In lField.getFieldOpenings.getByRound(pRound, pDivision)
                lTest = CDate(Format(lOpening.SlotDate, "Short Date") & " " & Format(lOpening.OpenTime, "Medium Time"))
                If lResult = CDate(Nothing) Then
                    lResult = lTest
                ElseIf lResult.CompareTo(lTest) > 0 Then
                    lResult = lTest
                End If
            Next
        Next
        Return lResult
    End Function


    ''' <summary>
    ''' Cuts the source image into pWidth × pHeight bitmaps, left to right and then top to bottom,
    ''' added to the collection in that order. Tiles that run past the right or bottom edge have the
    ''' uncovered part left blank. The caller receives new bitmaps and is responsible for disposing
    ''' them.
    ''' </summary>
    Public Function getImageTiles(ByVal pSource As Image, _
                                    ByVal pWidth As Integer, _
                                    ByVal pHeight As Integer) As Collection
        Dim lResult As New Collection
        Dim lResultImage As System.Drawing.Bitmap
        Dim i As Integer
        Dim j As Integer
        i = 0
        Do While i + Int(BracketImageFactory.DETAIL_FONT_SIZE * 1.5) < pSource.Height
            j = 0
            Do While j < pSource.Width
                lResultImage = New System.Drawing.Bitmap(pWidth, pHeight)
                Dim lResultGraphic As Graphics = Graphics.FromImage(lResultImage)
                lResultGraphic.CompositingQuality = Drawing2D.CompositingQuality.AssumeLinear
                lResultGraphic.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
                lResultGraphic.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias

                ' Copies the source rectangle at (j, i) onto the whole tile at the same size, so
                ' there is no scaling, only cropping.
                lResultGraphic.DrawImage(pSource, New Rectangle(0, 0, pWidth, pHeight), New Rectangle(j, i, pWidth, pHeight), GraphicsUnit.Pixel)
                ' Disposes each tile's Graphics once the tile is drawn, so only the bitmap is
                ' kept.
                lResultGraphic.Dispose()
                lResult.Add(lResultImage)
                ' Columns are placed edge to edge with no horizontal overlap.
                j += pWidth
            Loop
            'Don't forget to overlap the tiles or we don't get the teams.
            i += pHeight - Int(BracketImageFactory.DETAIL_FONT_SIZE * 1.5)
        Loop
        Return lResult
    End Function
End Module
