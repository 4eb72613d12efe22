''' <summary>
''' The game states under one name, with the values of Game's constants.
''' </summary>
Public Enum GAME_STATE As Short
  NO_GAME = Game.NO_GAME
  UNPLAYED = Game.UNPLAYED
  TIE = Game.TIE
  HOME_WIN = Game.HOME_WIN
  AWAY_WIN = Game.AWAY_WIN
  BYE = Game.BYE
End Enum

Public Class Game
  Inherits Object

  'Game States
  Public Const NO_GAME As Integer = -1
  Public Const UNPLAYED As Integer = 0
  Public Const TIE As Integer = 1
  Public Const HOME_WIN As Integer = 2
  Public Const AWAY_WIN As Integer = 3
  Public Const BYE As Integer = 4

  Private ivHome, ivAway As Team
  Private ivHomeScore, ivAwayScore As Short
  Private ivTimeSlot As TimeSlot
  ''' <summary>
  ''' Starts as NO_GAME and stays there until a team setter runs. The setters then choose UNPLAYED
  ''' or BYE, and setGameState can overwrite either.
  ''' </summary>
  Private ivState As Short = NO_GAME
  Private ivID As Short
  Private ivDivisionID As Short
  Private ivHomeStub As Short
  Private ivAwayStub As Short

  Public Sub New(ByVal pID As Short, ByVal pDivisionID As Short)
    MyBase.New()
    ivID = pID
    ivDivisionID = pDivisionID
  End Sub


  Public Function getID() As Short
    Return ivID
  End Function


  Public Function getDivisionID() As Short
    Return ivDivisionID
  End Function


  ''' <summary>
  ''' The new state follows from the new home team and the current away team. No team on either side
  ''' gives UNPLAYED, and one side missing gives BYE. With both sides present, the state becomes
  ''' UNPLAYED only when the home team's ID changes, so re-setting the same team keeps a recorded
  ''' result. Scores are never touched. Example: setHomeTeam(A) with no away team gives BYE; a later
  ''' setAwayTeam(B) gives UNPLAYED.
  ''' </summary>
  Public Sub setHomeTeam(ByVal pTeam As Team)
    If pTeam Is Nothing Then
      If ivAway Is Nothing Then
        ivState = UNPLAYED
      Else
        ivState = BYE
      End If
    ElseIf ivAway Is Nothing Then
      ivState = BYE
    ElseIf ivHome Is Nothing OrElse ivHome.getID <> pTeam.getID Then
      ivState = UNPLAYED
    End If
    ivHome = pTeam
  End Sub


  Public Function getHomeTeam() As Team
    Return ivHome
  End Function


  ''' <summary>
  ''' Same rules as setHomeTeam with the roles swapped, judged against the current home team.
  ''' </summary>
  Public Sub setAwayTeam(ByVal pTeam As Team)
    If pTeam Is Nothing Then
      If ivHome Is Nothing Then
        ivState = UNPLAYED
      Else
        ivState = BYE
      End If
    ElseIf ivHome Is Nothing Then
      ivState = BYE
    ElseIf ivAway Is Nothing OrElse ivAway.getID <> pTeam.getID Then
      ivState = UNPLAYED
    End If
    ivAway = pTeam
  End Sub


  Public Function getAwayTeam() As Team
    Return ivAway
  End Function


  ''' <summary>
  ''' Matches by team ID. A missing side never matches.
  ''' </summary>
  Public Function hasTeam(ByVal pTeam As Team) As Boolean
    If ivAway IsNot Nothing AndAlso ivAway.getID = pTeam.getID Then
      Return True
    ElseIf ivHome IsNot Nothing AndAlso ivHome.getID = pTeam.getID Then
      Return True
    End If
    Return False
  End Function


  Public Sub setTimeSlot(ByVal pTimeSlot As TimeSlot)
    ' The old slot's back reference is cleared only while it still points at this game's ID, so a
    ' slot already given to another game is left alone. The new slot is then pointed at this game,
    ' keeping the link in step both ways.
    If ivTimeSlot IsNot Nothing AndAlso ivTimeSlot.getGame IsNot Nothing AndAlso ivTimeSlot.getGame.getID = Me.getID Then
      ivTimeSlot.setSelfGameRef(Nothing)
    End If
    ivTimeSlot = pTimeSlot
    If ivTimeSlot IsNot Nothing Then
      ivTimeSlot.setSelfGameRef(Me)
    End If
  End Sub


  Public Function getTimeSlot() As TimeSlot
    Return ivTimeSlot
  End Function


  ''' <summary>
  ''' A game counts as scheduled exactly when it holds a time slot.
  ''' </summary>
  Public Function isScheduled() As Boolean
    If Me.getTimeSlot Is Nothing Then
      Return False
    Else
      Return True
    End If
  End Function


  Public Sub setGameState(ByVal pState As Short)
    ivState = pState
  End Sub


  Public Function getGameState() As Short
    Return ivState
  End Function


  Public Sub setHomeScore(ByVal pScore As Short)
    ivHomeScore = pScore
  End Sub


  Public Function getHomeScore() As Short
    Return ivHomeScore
  End Function


  Public Sub setAwayScore(ByVal pScore As Short)
    ivAwayScore = pScore
  End Sub


  Public Function getAwayScore() As Short
    Return ivAwayScore
  End Function


  ''' <summary>
  ''' Kept apart from the team references and has no effect on the game state.
  ''' </summary>
  Public Sub setHomeTeam_Stub(ByVal pStub As Short)
    ivHomeStub = pStub
  End Sub


  Public Function getHomeTeam_Stub() As Short
    Return ivHomeStub
  End Function


  Public Sub setAwayTeam_Stub(ByVal pStub As Short)
    ivAwayStub = pStub
  End Sub


  Public Function getAwayTeam_Stub() As Short
    Return ivAwayStub
  End Function

End Class
