Imports System.Data.OleDb
''' <summary>
''' Ordered list of teams owned by either a division or a pool; the constructor used decides which
''' field is set, and getDivision falls back to the pool's division.
''' </summary>
Public Class TeamCollection
    Inherits CollectionBase
    Dim ivDivision As Division
    Dim ivPool As Pool
    Public Sub New(ByVal pDivision As Division)
        ivDivision = pDivision
    End Sub
    Public Sub New(ByVal pPool As Pool)
        ivPool = pPool
    End Sub
    Public ReadOnly Property NumTeams()
        Get
            Return Me.List.Count
        End Get
    End Property
    Public Function getDivision() As Division
        Dim result As Division = Me.ivDivision
        If result Is Nothing Then
            result = Me.ivPool.getDivision
        End If
        Return result
    End Function
    ''' <summary>
    ''' Returns True only when the count changed. Example: 5 teams resized to 8 adds teams seeded 6,
    ''' 7 and 8; resized to 3 removes the teams seeded 5 and 4.
    ''' </summary>
    Public Function resizeTo(ByVal pNumTeams As Short) As Boolean
        Dim result As Boolean = False
        If pNumTeams > Me.List.Count Then
            result = True
            addNewTeams(pNumTeams - Me.List.Count)
        ElseIf pNumTeams < Me.List.Count Then
            removeTeams(Me.List.Count - pNumTeams)
            result = True
        End If
        Return result
    End Function
    ''' <summary>
    ''' Removes the highest seeds by looking each one up, so seeds are expected to run from 1 to
    ''' Count without gaps. Marks the division dirty first.
    ''' </summary>
    Private Sub removeTeams(ByVal pCount As Short)
        If pCount < 1 Then Exit Sub
        Dim intCtr, intEnd, intStart As Short
        intStart = Me.List.Count
        intEnd = Me.List.Count - pCount + 1
        getDivision.setDirty(True)
        For intCtr = intStart To intEnd Step -1
            Me.List.Remove(getTeamBySeed(intCtr))
        Next
    End Sub
    ''' <summary>
    ''' New teams take the next positions: ID and seed equal the 1-based position, and the name is
    ''' "Team " plus that number, so adding 2 to 3 teams gives "Team 4" and "Team 5".
    ''' </summary>
    Public Sub addNewTeams(ByVal pCount As Short)
        If pCount < 1 Then Exit Sub
        Dim intCtr, intStart, intEnd As Short
        getDivision.setDirty(True)
        intStart = Me.List.Count + 1
        intEnd = Me.List.Count + pCount
        Dim nt As Team
        For intCtr = intStart To intEnd
            nt = New Team
            nt.setID(intCtr)
            nt.Seed = intCtr
            nt.Name = "Team " & CStr(intCtr)
            addExistingTeam(nt)
        Next
    End Sub
    ''' <summary>
    ''' pID is a zero-based list position, not a team ID.
    ''' </summary>
    Public Function index(ByVal pID As Short) As Team
        Return Me.List.Item(pID)
    End Function
    ''' <summary>
    ''' Returns the first team with that seed in list order, or Nothing if none has it.
    ''' </summary>
    Public Function getTeamBySeed(ByVal pSeedNum As Short) As Team
        Dim intCtr As Short = 0
        Dim blnFound As Boolean = False
        Dim tm As Team
        While Not blnFound And intCtr < Me.List.Count
            tm = index(intCtr)
            If tm.Seed() = pSeedNum Then
                blnFound = True
            End If
            intCtr += 1
        End While
        If Not blnFound Then tm = Nothing
        Return tm
    End Function
    ''' <summary>
    ''' Sorts a copy by exchange, swapping whenever an earlier team has a higher seed, so the
    ''' collection keeps its own order; the work grows with the square of the team count.
    ''' </summary>
    Public Function getTeamsSortedBySeed() As ArrayList
        Dim x, y As Short
        Dim aryTms As Object = New ArrayList(Me)
        Dim tm1 As Team
        For x = 0 To aryTms.Count - 2
            For y = x + 1 To aryTms.Count - 1
                If aryTms(x).seed > aryTms(y).seed Then
                    tm1 = aryTms(x)
                    aryTms(x) = aryTms(y)
                    aryTms(y) = tm1
                End If
            Next
        Next
        Return aryTms
    End Function
    ''' <summary>
    ''' Rebuilds the list in seed order; re-adding through addExistingTeam sets the pool again on
    ''' pool-owned collections.
    ''' </summary>
    Public Sub sortBySeed()
        Dim arl As ArrayList = getTeamsSortedBySeed()
        Me.List.Clear()
        Dim tm As Team
        For Each tm In arl
            addExistingTeam(tm)
        Next
    End Sub
    ''' <summary>
    ''' Same scan as getTeamBySeed, but matching on ID.
    ''' </summary>
    Public Function getTeamByID(ByVal pID As Short) As Team
        Dim intCtr As Short = 0
        Dim blnFound As Boolean = False
        Dim tm As Team
        While Not blnFound And intCtr < Me.List.Count
            tm = index(intCtr)
            If tm.getID() = pID Then
                blnFound = True
            End If
            intCtr += 1
        End While
        If Not blnFound Then tm = Nothing
        Return tm
    End Function
    ''' <summary>
    ''' Teams added to a pool-owned collection are pointed back at that pool, which PoolName then
    ''' reports.
    ''' </summary>
    Public Sub addExistingTeam(ByVal pTeam As Team)
        If Not Me.ivPool Is Nothing Then
            pTeam.setPool(ivPool)
        End If
        Me.List.Add(pTeam)
    End Sub
    ''' <summary>
    ''' Gives the teams a random permutation of 1 to Count as seeds without moving them in the list;
    ''' for example, 4 teams get 1 to 4 in shuffled order.
    ''' </summary>
    Public Sub randomizeTeamSeeds()
        Dim intCtr As Short
        Dim aryNums As New ArrayList
        For intCtr = 1 To Me.Count
            aryNums.Add(intCtr)
        Next
        UtilityFunctions.randomizeArrayList(aryNums)
        For intCtr = 0 To Me.Count - 1
            index(intCtr).Seed() = aryNums(intCtr)
        Next
    End Sub
    ''' <summary>
    ''' Issues one INSERT per team, tagged with the owning division's ID, which for a pool
    ''' collection comes from the pool's division.
    ''' </summary>
    Public Sub persist(ByVal pOleConnection As OleDbConnection)
        Dim cmd As New OleDbCommand
        cmd.Connection = pOleConnection
        Dim tm As Team
        For Each tm In Me.List
            cmd.CommandText = "INSERT INTO TEAMS (ID,DivisionID,Name,Seed)"
            With cmd
                .CommandText &= " VALUES (" & CStr(tm.getID) & "," & _
                                CStr(getDivision.getID) & _
                                ",'" & UtilityFunctions.prepareForDB(tm.Name) & "'," & _
                                CStr(tm.Seed) & ")"
            End With
            cmd.ExecuteNonQuery()
        Next
        cmd.Dispose()
    End Sub
    ''' <summary>
    ''' Reads every team row for the owning division's ID and appends it to whatever the collection
    ''' already holds.
    ''' </summary>
    Public Sub load(ByVal pOleConnection As OleDbConnection)
        Dim cmd As New OleDbCommand
        cmd.Connection = pOleConnection
        cmd.CommandText = "SELECT * FROM TEAMS WHERE DivisionID = " & CStr(Me.getDivision.getID)
        Dim dr As OleDbDataReader = cmd.ExecuteReader
        Dim tm As Team
        Try
            While dr.Read()
                tm = New Team
                tm.setID(dr.Item("ID"))
                tm.Name = dr.Item("Name").Trim()
                ' The stored seed is converted to Short to match the Seed property.
                tm.Seed = CType(dr.Item("Seed"), Short)
                addExistingTeam(tm)
            End While
        Finally
            dr.Close()
            cmd.Dispose()
        End Try
    End Sub
End Class
Public Class Team
    Dim ivID As Short
    Dim ivName As String
    Dim ivSeed As Short
    Dim ivPool As Pool
    Public Sub setID(ByVal pID As Short)
        ivID = pID
    End Sub
    Public Function getID() As Short
        Return ivID
    End Function
    Public Property Name() As String
        Get
            Return Me.ivName
        End Get
        Set(ByVal Value As String)
            Me.ivName = Value
        End Set
    End Property
    Public Property Seed() As Short
        Get
            Return Me.ivSeed
        End Get
        Set(ByVal Value As Short)
            Me.ivSeed = Value
        End Set
    End Property
    ''' <summary>
    ''' Empty string when the team has no pool.
    ''' </summary>
    Public ReadOnly Property PoolName() As String
        Get
            If Me.ivPool Is Nothing Then Return ""
            Return Me.ivPool.Name()
        End Get
    End Property
    Public Sub setPool(ByVal pPool As Pool)
        ivPool = pPool
    End Sub

    ''' <summary>
    ''' Always returns False, whatever the team.
    ''' </summary>
    Public Function hasHomeFields() As Boolean
        Return False
    End Function
    ''' <summary>
    ''' Always returns Nothing.
    ''' </summary>
    Public Function getHomeFieldsCollection() As Collection
        Return Nothing
    End Function
End Class
