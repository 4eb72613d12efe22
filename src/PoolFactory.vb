Module PoolFactory
  ''' <summary>
  ''' Builds a fresh manager with pools numbered 1 to the configured count, each tied to the
  ''' division; a count of 0 leaves the manager with no pools.
  ''' </summary>
  Function generatePoolManager(ByVal pSettings As PoolSettings, _
    ByVal pDivision As Division) As PoolManager
    Dim lPoolManager As New PoolManager(pDivision)
    Dim lIndex As Short
    Dim lPool As Pool

    lPoolManager.setPoolSettings(pSettings)
    For lIndex = 1 To pSettings.getNumberOfPools
      lPool = New Pool(lIndex, pDivision)
      lPoolManager.addPool(lPool)
    Next

    Return lPoolManager
  End Function

  Function loadPoolManager( _
    ByVal pOleConnection As OleDb.OleDbConnection, _
    ByVal pDivision As Division) As PoolManager
    Dim lPoolManager As PoolManager
    Dim lPoolSettings As New PoolSettings

    ' Settings are read from the file and attached before the manager loads its own data over
    ' the same connection.
    lPoolManager = New PoolManager(pDivision)
    lPoolSettings.load(pOleConnection, pDivision)
    lPoolManager.setPoolSettings(lPoolSettings)
    lPoolManager.load(pOleConnection)

    Return lPoolManager
  End Function

End Module
