' Saves, reloads and opens tournament files through the application controller and its menu items,
' with each modal box or file dialog answered by a DialogScript. Tournaments are compared as text
' built by dump, which walks play areas, openings, timeslots, divisions, teams, pools, bracket
' nodes and games. dump uses name to write each cross-reference as an ID rather than an object, so
' a tournament loaded fresh from disk gives the same text as the one that was saved. Each test
' builds a tournament or starts the program before it saves or opens anything.
Imports System.IO

Public Class SaveTests
    <Fact>
    Public Sub SaveAsThenSaveOverItAndLoadGiveBackTheSameTournament()
        ' The returned tournament is kept so its dirty flag can still be read after each save.
        Dim lCup As Tournament = Builder.cup()
        Dim lMom As MotherMDI = [Global].AppController.getMom()
        Dim lFile As String = tempFile("cup.trn")
        [Global].AppController.switchToMode(APPLICATION_MODE.TOURNAMENT_CONTROLLER)
        Dim lTC As TournamentController = lMom.MdiChildren.OfType(Of TournamentController)().Single()
        ' Pool play: every game of both pools, one of them tied, so the pools fill the bracket.
        For lGame As Integer = 0 To lTC.GameList.Items.Count - 1
            ' Home always scores 3 and away scores the game's index Mod 3, except index 1, which
            ' is 3-3. For example, index 0 gives 3:0, index 1 gives the tie and index 2 gives 3:2.
            enter(lTC, lGame, 3, If(lGame = 1, 3, lGame Mod 3))
        Next
        lTC.DivisionList.SelectedIndex = 1
        ' The second division is Knockout; its first listed game gets 0-2.
        enter(lTC, 0, 0, 2)
        ' The first step types the path into the Save As dialog. The second answers No to the
        ' message box that follows the save.
        Using New DialogScript(saveAsDialog(lFile), DialogScript.answer(DialogResult.No))
            lMom.menuItem_SaveAs.PerformClick()
        End Using
        Assert.False(lCup.isDirty())
        lTC.DivisionList.SelectedIndex = 0
        lTC.RoundList.SelectedIndex = 1
        ' The dump check below shows this entry landed on game 13 as 5:4. Because this result
        ' comes after the Save As, the file holds it but the backup does not.
        enter(lTC, 0, 5, 4)
        Assert.True(lCup.isDirty())
        Using New DialogScript(DialogScript.answer(DialogResult.No))
            ' Save reuses the path that Save As stored, so no file dialog opens; only the message
            ' box needs an answer.
            lMom.menuItem_Save.PerformClick()
        End Using
        Assert.False(lCup.isDirty())
        ' This snapshot is taken after the save, so it is exactly what the file should give back.
        Dim lSaved As String = dump(lCup)
        Assert.Contains("G13 5:4 2", lSaved)

        [Global].AppController.unloadTournament(False)
        Assert.True(TournamentFactory.load(lFile))
        ' Equal text means every dumped value comes back from the file, IDs and slot links
        ' included.
        Assert.Equal(lSaved, dump([Global].ivTournament))
        [Global].AppController.unloadTournament(False)
        ' The backup is the file as it was before the last save: the semifinal still unplayed.
        Assert.True(TournamentFactory.load(Path.ChangeExtension(lFile, "bak")))
        Assert.Contains("G13 0:0 0", dump([Global].ivTournament))
        [Global].AppController.unloadTournament(False)
    End Sub

    ''' <summary>The backup is the file's own name with .bak, beside it, though its folder's name holds a dot.</summary>
    <Fact>
    Public Sub SaveOverItKeepsTheEarlierSaveBesideItAsItsBackup()
        Builder.newTournament("Cup")
        ' The folder name holds a dot, so code that cut the whole path at its first dot would name
        ' the backup wrongly.
        Dim lDir As String = Path.Combine(Path.GetDirectoryName(tempFile("x")), "v1.2")
        Directory.CreateDirectory(lDir)
        [Global].ivTournament.setSavedFilePath(Path.Combine(lDir, "cup.trn"))
        Using New DialogScript(DialogScript.answer(DialogResult.No), DialogScript.answer(DialogResult.No))
            ' The first save only creates cup.trn. The second save must leave the bytes of the
            ' first file as cup.bak.
            Assert.True([Global].AppController.saveTournament(False))
            Dim lFirst As Byte() = File.ReadAllBytes(Path.Combine(lDir, "cup.trn"))
            Assert.True([Global].AppController.saveTournament(False))
            Assert.Equal(lFirst, File.ReadAllBytes(Path.Combine(lDir, "cup.bak")))
        End Using
        ' The parent holds nothing but the v1.2 folder, so no backup was written beside the folder
        ' instead of inside it.
        Assert.Equal({lDir}, Directory.GetFileSystemEntries(Path.GetDirectoryName(lDir)))
    End Sub

    <Fact>
    Public Sub AFailedSaveRestoresTheFileFromItsBackupAndKeepsTheChangesUnsaved()
        Builder.newTournament("Cup")
        Dim lFile As String = tempFile("cup.trn")
        [Global].ivTournament.setSavedFilePath(lFile)
        Using New DialogScript(DialogScript.answer(DialogResult.No))
            Assert.True([Global].AppController.saveTournament(False))
        End Using
        ' The file is overwritten after a good save, so the asserts can tell what the failed save
        ' does with it.
        File.WriteAllText(lFile, "damaged")
        ' Marks unsaved changes, which the failed save must leave marked.
        [Global].ivTournament.setDirty(True)
        Dim lMessage As String = ""
        Using New DialogScript(Sub(f) lMessage = message(f))
            Assert.False([Global].AppController.saveTournament(False))
        End Using
        Assert.StartsWith("Problem saving " & lFile, lMessage)
        Assert.EndsWith("Backup file has been restored.", lMessage)
        ' After the failed save the file holds its pre-save content again, as the restored-backup
        ' message says.
        Assert.Equal("damaged", File.ReadAllText(lFile))
        Assert.True([Global].ivTournament.isDirty())
    End Sub

    <Fact>
    Public Sub AFileThatIsNotATournamentEndsInTheProblemOpeningMessage()
        startProgram()
        Dim lFile As String = tempFile("notes.trn")
        File.WriteAllText(lFile, "not a tournament")
        Dim lMessage As String = ""
        Using New DialogScript(Sub(f) lMessage = message(f))
            ' A file that does not parse makes openTournament return False and leaves no global
            ' tournament.
            Assert.False([Global].AppController.openTournament(lFile))
        End Using
        Assert.StartsWith("Problem opening " & lFile & ":", lMessage)
        Assert.Null([Global].ivTournament)
    End Sub

    <Fact>
    Public Sub OpenInATrialCopyIsRefused()
        Dim lApp As ApplicationController = startProgram()
        Dim lMessage As String = ""
        Dim lScript As New DialogScript(Sub(f) lMessage = message(f))
        Using lScript
            ' In a trial copy the Intro's Open button shows exactly one message and opens no file
            ' dialog.
            lApp.getMom().MdiChildren.OfType(Of Intro)().Single().OpenButton.PerformClick()
        End Using
        Assert.StartsWith("You must first purchase a registration key", lMessage)
        Assert.Single(lScript.Shown)
        Assert.Null([Global].ivTournament)
    End Sub

    ''' <summary>Enters a result for the pIndex-th game of the controller's game list and submits it.</summary>
    Private Sub enter(ByVal pTC As TournamentController, ByVal pIndex As Integer, ByVal pHome As Integer, ByVal pAway As Integer)
        pTC.GameList.SelectedIndex = pIndex
        Builder.submit(pTC, pHome, pAway)
    End Sub

    ''' <summary>The text of a message box (Mono's MessageBoxForm draws it itself), which is then answered No.</summary>
    Private Function message(ByVal pBox As Form) As String
        ' Setting DialogResult closes the modal box with No. Its text is still readable afterwards
        ' through the private field.
        pBox.DialogResult = DialogResult.No
        Return pBox.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(pBox)
    End Function

    ''' <summary>Answers the Save As file dialog with pFile.</summary>
    Private Function saveAsDialog(ByVal pFile As String) As Action(Of Form)
        Return Sub(f)
                   ' The file name box is found by its prefilled text, the tournament's name, and
                   ' is then replaced with the full path.
                   f.Controls.OfType(Of ComboBox)().First(Function(c) c.Text = [Global].ivTournament.getName()).Text = pFile
                   f.Controls.OfType(Of Button)().First(Function(b) b.Text.Contains("Save")).PerformClick()
               End Sub
    End Function

    ''' <summary>
    ''' Everything a tournament file holds, as text: name, play areas with openings and timeslots,
    ''' each division with teams, placement rules, pool settings and pools, bracket and nodes, games.
    ''' </summary>
    Private Function dump(ByVal pT As Tournament) As String
        ' The header line holds the tournament name and its play-area type.
        Dim s As New Text.StringBuilder(pT.getName() & " " & pT.getFieldCollection().getFieldType())
        For Each f As Field In pT.getFieldCollection()
            s.Append(vbLf & "F" & f.ID & " " & f.Name)
            For Each o As FieldOpening In f.getFieldOpenings()
                s.Append(vbLf & " O" & o.getID() & " " & o.OpenTime & "-" & o.CloseTime & " " & o.SlotDate & " " & o.getDivision().Name & " " & o.Round & " " & o.getRoundType())
                For Each t As TimeSlot In o.getTimeSlots()
                    s.Append(vbLf & "  S" & t.getID() & " " & t.getTime() & " " & t.getField().Name & " " & t.getRound() & " " & t.getRoundType() & " " & name(t.getGame()))
                Next
            Next
        Next
        For Each d As Division In pT.getDivisions()
            Dim c As PlacementConstraints = d.getPlacementConstraints()
            ' The flags and limits are run together without separators. The text only serves for
            ' equality, not for reading values back.
            s.Append(vbLf & "D" & d.getID() & " " & d.Name & " " & d.getGameLength().ToString() & " " & d.hasBracket & d.needsBracket & d.hasPools & " " & d.getTimeAssignmentType() & _
                     " C " & c.getPoolPlayMaxGamesPerDay() & c.getWinBracketMaxGamesPerDay() & c.getLossBracketMaxGamesPerDay() & " " & c.getPoolPlayMinTimeBetween().ToString() & " " & c.getWinBracketMinTimeBetween().ToString() & " " & c.getLossBracketMinTimeBetween().ToString())
            For Each t As Team In d.getTeamCollection()
                s.Append(" T" & t.getID() & " " & t.Name & " " & t.Seed & " " & t.PoolName)
            Next
            If d.hasPools Then
                Dim p As PoolSettings = d.getPoolManager().getPoolSettings()
                s.Append(vbLf & " PS " & p.getNumberOfPools() & p.getNumberOfRounds() & p.getSeedType() & p.getNumberOfPoolWinners() & p.getTieBreakerStyle() & p.PointsForWin & p.PointsForLoss & p.PointsForTie)
                For Each lPool As Pool In d.getPoolManager()
                    s.Append(vbLf & " P" & lPool.ID & " " & lPool.Name & ":")
                    For Each t As Team In lPool.getTeams()
                        s.Append(" " & t.Name)
                    Next
                    For Each r As RoundGames In lPool.getRoundGamesCollection()
                        For Each g As Game In r
                            s.Append(" " & r.RoundNumber & r.RoundType & name(g))
                        Next
                    Next
                Next
            End If
            If d.hasBracket Then
                Dim b As Bracket = d.getBracket()
                s.Append(vbLf & " B " & b.getNumRounds() & b.getSize() & b.getSeedType() & b.getBracketType() & b.getNumberOfLevels() & b.drawHomeOnTop() & b.hasAssignedTeams())
                For Each n As BracketNode In b.getNodes()
                    ' Linked nodes, pools and games go through name, so the line depends on IDs
                    ' and not on object identity.
                    s.Append(vbLf & "  N" & n.getSequenceId() & " " & n.getRound() & n.getLevelId() & " " & name(n.getTopTeam()) & "/" & name(n.getBottomTeam()) & " " & name(n.getGame()) & " " & _
                             name(n.getWinnerNode()) & name(n.getLoserNode()) & name(n.getPreviousTopNode()) & name(n.getPreviousBottomNode()) & " " & n.getTopSeedNum() & n.getBottomSeedNum() & n.isFromPool & _
                             name(n.getPreviousTopPool()) & n.getPreviousTopPoolRank() & name(n.getPreviousBottomPool()) & n.getPreviousBottomPoolRank())
                Next
            End If
            For Each g As Game In d.GameGetter.getAllRoundGames().getAllGames()
                ' A game without a timeslot shows "S-"; otherwise the slot's ID ties the game back
                ' to the slot lines above.
                s.Append(vbLf & " " & name(g) & " " & g.getHomeScore() & ":" & g.getAwayScore() & " " & g.getGameState() & " " & name(g.getHomeTeam()) & "-" & name(g.getAwayTeam()) & " S" & If(g.getTimeSlot() Is Nothing, "-", g.getTimeSlot().getID()))
            Next
        Next
        Return s.ToString()
    End Function

    ''' <summary>
    ''' Nothing gives "-", a game gives "G" plus its ID, and a bracket node gives "N" plus its
    ''' sequence ID. Anything else falls back to a late-bound Name, used here for teams and pools.
    ''' </summary>
    Private Function name(ByVal pItem As Object) As String
        If pItem Is Nothing Then Return "-"
        If TypeOf pItem Is Game Then Return "G" & pItem.getID()
        If TypeOf pItem Is BracketNode Then Return "N" & pItem.getSequenceId()
        Return pItem.Name
    End Function
End Class
