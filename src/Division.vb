Public Class Division

  Private ivDivName As String = ""
  Private ivTeams As TeamCollection
  Private ivNeedsBracket, ivHasBracket As Boolean
  Private ivBracket As Bracket
  Private ivHasPool As Boolean
  Private ivPoolCollection As PoolManager
  Private ivConstraints As PlacementConstraints
  ''' <summary>
  ''' Each division owns its own cache instance.
  ''' </summary>
  Private ivPerformanceCache As BracketPerformanceCache = New BracketPerformanceCache
  Private ivGameLength As TimeSpan
  Public Enum BracketTimeType
    NO_TIME
    AUTO_TIME
    ADVANCED_TIME
  End Enum
  ''' <summary>
  ''' New divisions default to automatic time assignment.
  ''' </summary>
  Private ivTimeAssignmentType As BracketTimeType = BracketTimeType.AUTO_TIME

  Private ivID As Short
  ''' <summary>
  ''' Starts True, so a newly built division counts as unsaved.
  ''' </summary>
  Private ivDirty As Boolean = True

  ''' <summary>
  ''' Built with this division as its owner while the division is being constructed.
  ''' </summary>
  Private ivGameGetter As GameGetter = New GameGetter(Me)


  Public Sub setID(ByVal pID As Short)
    ivID = pID
  End Sub


  Public Function getID() As Short
    Return ivID
  End Function


  Public ReadOnly Property PerformanceCache() As BracketPerformanceCache
    Get
      Return ivPerformanceCache
    End Get
  End Property


  Public ReadOnly Property GameGetter() As GameGetter
    Get
      Return ivGameGetter
    End Get
  End Property


  Public Property Name() As String
    Get
      Return ivDivName
    End Get
    Set(ByVal pName As String)
      ivDivName = pName
    End Set
  End Property


  Public Function setTimeAssignmentType(ByVal pType As BracketTimeType)
    ivTimeAssignmentType = pType
  End Function


  Public Function getTimeAssignmentType() As BracketTimeType
    Return ivTimeAssignmentType
  End Function


  ''' <summary>
  ''' Only True is passed on to the tournament. Clearing a division's flag leaves the tournament's
  ''' flag as it was.
  ''' </summary>
  Public Function setDirty(ByVal pBool As Boolean)
    ivDirty = pBool
    If ivDirty Then
      [Global].ivTournament.setDirty(True)
    End If
  End Function


  Public Function isDirty() As Boolean
    Return ivDirty
  End Function


  Public Sub setPlacementConstraints(ByVal pConstraints As PlacementConstraints)
    ivConstraints = pConstraints
  End Sub


  Public Function getPlacementConstraints() As PlacementConstraints
    Return ivConstraints
  End Function


  Public Sub setGameLength(ByVal pLength As TimeSpan)
    ivGameLength = pLength
  End Sub


  Public Function getGameLength() As TimeSpan
    Return ivGameLength
  End Function


  Public Sub setTeamCollection(ByVal pTeams As TeamCollection)
    ivTeams = pTeams
  End Sub


  Public Function getTeamCollection() As TeamCollection
    Return ivTeams
  End Function


  Public Sub setPoolManager(ByVal pPools As PoolManager)
    ivPoolCollection = pPools
  End Sub


  Public Function getPoolManager() As PoolManager
    Return ivPoolCollection
  End Function


  Public Sub removePoolsAndBracket(ByVal pRemoveFieldOpenings As Boolean)
    ' The pool and bracket references are dropped before the division's games are removed
    ' through GameFactory. The division's field openings are removed only when
    ' pRemoveFieldOpenings is True.
    Me.setDirty(True)
    Me.setPoolManager(Nothing)
    Me.setBracket(Nothing)
    GameFactory.removeGamesByDivision(Me)
    If pRemoveFieldOpenings Then
      [Global].ivTournament.getFieldCollection.removeAllFieldTimeByDivision(Me)
    End If
  End Sub

  Public Sub removeBracket(ByVal pRemoveFieldOpenings As Boolean)
    Me.setDirty(True)
    ' This must run before setBracket(Nothing), because the bracket reference is what
    ' GameFactory is given to find the games to remove.
    GameFactory.removeGamesByBracket(Me.getBracket)
    Me.setBracket(Nothing)
    ' The pools themselves are kept; only the pool manager's bracket is removed.
    If Me.getPoolManager IsNot Nothing Then
      Me.getPoolManager.removeBracket()
    End If
    If pRemoveFieldOpenings Then
      [Global].ivTournament.getFieldCollection.removeAllFieldTimeByDivision(Me)
    End If
  End Sub


  Public Sub setHasPools(ByVal pHasPool As Boolean)
    ivHasPool = pHasPool
  End Sub


  Public Function hasPools() As Boolean
    Return ivHasPool
  End Function


  Public Sub setNeedsBracket(ByVal pNeedsBracket As Boolean)
    ivNeedsBracket = pNeedsBracket
  End Sub


  Public Function needsBracket() As Boolean
    Return ivNeedsBracket
  End Function


  Public Sub setHasBracket(ByVal pHasBracket As Boolean)
    ivHasBracket = pHasBracket
  End Sub


  Public Function hasBracket() As Boolean
    Return ivHasBracket
  End Function


  ''' <summary>
  ''' Keeps the hasBracket flag in step with the reference. Passing Nothing clears the flag;
  ''' passing a bracket sets it and points the bracket back at this division.
  ''' </summary>
  Public Sub setBracket(ByVal pBracket As Bracket)
    ivBracket = pBracket
    ivHasBracket = False
    If ivBracket IsNot Nothing Then
      ivBracket.setDivision(Me)
      ivHasBracket = True
      'Set the bracket to the pools if pools were already assigned teams when the bracket was created
      If Me.hasPools AndAlso Me.getPoolManager IsNot Nothing AndAlso Me.getPoolManager().hasAssignedTeams Then
        Me.getPoolManager().setBracket(ivBracket, False)
      End If
    End If
  End Sub


  Public Function getBracket() As Bracket
    Return ivBracket
  End Function


  ''' <summary>
  ''' Uses the pool settings' seed type when the division has pools and a pool manager; otherwise
  ''' it uses the bracket's, so a bracket must be set in that case. Any seed type other than
  ''' RANDOM counts as seeded.
  ''' </summary>
  Public Function isSeeded() As Boolean
    Dim lRet As Boolean = False
    If Me.hasPools And Me.getPoolManager IsNot Nothing Then
      If Me.getPoolManager.getPoolSettings.getSeedType <> SEED_TYPE.RANDOM Then
        lRet = True
      End If
    Else
      If Me.getBracket.getSeedType <> SEED_TYPE.RANDOM Then
        lRet = True
      End If
    End If
    Return lRet
  End Function


  Public Overloads Function isEqual(ByVal pDivision As Division) As Boolean
    ' Divisions are equal when their IDs are equal; nothing else is compared.
    Return CBool(Me.ivID = pDivision.getID)
  End Function


  ''' <summary>
  ''' Saves a division to a given tournament.
  ''' </summary>
  ''' <param name="pOleConnection"></param>
  ''' <remarks></remarks>
  Public Sub persist(ByVal pOleConnection As OleDb.OleDbConnection)

    Dim lOleCommand As OleDb.OleDbCommand = New OleDb.OleDbCommand
    Try
    lOleCommand.Connection = pOleConnection

    'Insert the division record into the tournament
    lOleCommand.CommandText = "INSERT INTO DIVISIONS (ID,DivName,GameLength,HasBracket,NeedsBracket,HasPools,TimeType, Dirty)"
    ' The SQL text is built by concatenation. The name passes through prepareForDB, the game
    ' length is written as its tick count in quotes, the Boolean flags as their string forms,
    ' and TimeType as the enum's integer value.
    lOleCommand.CommandText &= " VALUES (" & getID() & ",'" & UtilityFunctions.prepareForDB(ivDivName) & "','" & getGameLength.Ticks & "'," & hasBracket() & "," & needsBracket() & "," & hasPools() & "," & getTimeAssignmentType() & "," & isDirty() & ")"
    lOleCommand.ExecuteNonQuery()
    ' The division row is written first, then teams, bracket, pools and constraints, each only
    ' when present.
    If Me.getTeamCollection IsNot Nothing Then
      Me.getTeamCollection.persist(pOleConnection)
    End If
    ' Written only when the hasBracket flag is set, which setBracket keeps in step with the
    ' reference.
    If Me.hasBracket() Then
      Me.getBracket.persist(pOleConnection)
    End If
    If Me.hasPools And Me.getPoolManager IsNot Nothing Then
      Me.getPoolManager.persist(pOleConnection)
    End If
    If Me.getPlacementConstraints IsNot Nothing Then
      Me.getPlacementConstraints.persist(pOleConnection)
    End If
    Finally
      lOleCommand.Dispose()
    End Try
  End Sub


  Public Sub loadBracket(ByVal pOleConnection As OleDb.OleDbConnection)
    ' The hasBracket flag must already be set before this runs. ivBracket is assigned directly
    ' rather than through setBracket, so the pool manager is not handed this bracket here.
    If Me.hasBracket Then
      ivBracket = New Bracket
      ivBracket.setDivision(Me)
      ivBracket.load(pOleConnection)
    End If
  End Sub


  Public Sub loadTeams(ByVal pOleConnection As OleDb.OleDbConnection)
    ' Always replaces the team collection with a new one filled by load.
    ivTeams = New TeamCollection(Me)
    ivTeams.load(pOleConnection)
  End Sub


  Public Sub loadPools(ByVal pOleConnection As OleDb.OleDbConnection)
    ' Pools are loaded only when the hasPools flag is already set; the pool manager comes from
    ' PoolFactory.
    If Me.hasPools Then
      ivPoolCollection = PoolFactory.loadPoolManager(pOleConnection, Me)
    End If
  End Sub


  Public Sub loadConstraints(ByVal pOleConnection As OleDb.OleDbConnection)
    ' Always replaces the constraints with a new set filled by load.
    ivConstraints = New PlacementConstraints(Me)
    ivConstraints.load(pOleConnection)
  End Sub

End Class
