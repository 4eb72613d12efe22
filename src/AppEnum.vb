Public Enum APPLICATION_MODE
 NO_TOURNAMENT = 0
 DIVISION_MANAGER = 1
 GAME_INTERFACE = 2
 TOURNAMENT_CONTROLLER = 3
End Enum

Public Enum SEED_TYPE
 ADVANTAGE = 0
 EQUITABLE = 1
 RANDOM = 2
End Enum

Public Enum TIEBREAKER_TYPE
 MOST_POINTS_FOR = 0
 LEAST_POINTS_AGAINST = 1
End Enum

Public Enum BRACKET_TYPE
 SINGLE_ELIM = 0
 DOUBLE_ELIM = 1
 TIERED_ELIM = 2
End Enum

Public Enum ROUND_TYPE
 ''' <summary>
 ''' UNDEFINED uses -1, outside the zero-based values of the real round kinds, so an unset round
 ''' can be told apart.
 ''' </summary>
 UNDEFINED = -1
 POOL = 0
 WINNERS_BRACKET = 1
 CONSOLATION_BRACKET = 2
 OMNILEVEL_BRACKET = 3
End Enum
