Imports System.Data.OleDb
Imports System.Windows.Forms
''' <summary>
''' Holds one tournament's divisions and field collection, plus a dirty flag that every mutator sets
''' so unsaved changes can be detected; load clears it at the end.
''' </summary>
Public Class Tournament
    Dim ivName As String = ""
    Dim ivSavedFilePath As String = ""
    ''' <summary>
    ''' Starts True, so a newly built tournament counts as unsaved.
    ''' </summary>
    Dim ivDirty As Boolean = True
    Dim ivFields As FieldCollection 'Field Handler
    Dim ivDivisions As New ArrayList
    ''' <summary>
    ''' Last division ID handed out; createDivision increments it before assigning, so the first
    ''' division gets 1.
    ''' </summary>
    Dim ivDivIDCounter As Short = 0
    Public Sub setSavedFilePath(ByVal pPath As String)
        ivSavedFilePath = pPath
    End Sub
    Public Function getSavedFilePath() As String
        Return ivSavedFilePath
    End Function
    Public Function hasSavedFilePath() As Boolean
        Return (ivSavedFilePath.Trim.CompareTo("") <> 0)
    End Function
    Public Sub setDirty(ByVal pDirty As Boolean)
        ivDirty = pDirty
    End Sub
    Public Function isDirty() As Boolean
        Return ivDirty
    End Function
    Public Function getDivisions() As ArrayList
        Return ivDivisions
    End Function
    ''' <summary>
    ''' Linear scan that keeps the last match and returns Nothing when no division has pID.
    ''' </summary>
    Public Function getDivision(ByVal pID As Short) As Division
        Dim div As Division
        Dim result As Division = Nothing
        For Each div In ivDivisions
            If div.getID = pID Then result = div
        Next
        Return result
    End Function
    ''' <summary>
    ''' Example: with the counter at 2, the new division gets ID 3 and the name "Division 3", with
    ''' its own PlacementConstraints bound to it.
    ''' </summary>
    Public Function createDivision() As Division
        Dim retval As New Division
        retval.setPlacementConstraints(New PlacementConstraints(retval))
        ivDivIDCounter += 1
        retval.setID(ivDivIDCounter)
        retval.Name() = "Division " & CStr(ivDivIDCounter)
        ivDivisions.Add(retval)
        setDirty(True)
        Return retval
    End Function
    ''' <summary>
    ''' Advances the counter but leaves pDivision's ID unchanged; load relies on this and afterwards
    ''' overwrites the counter with the stored value.
    ''' </summary>
    Public Sub addDivision(ByVal pDivision As Division)
        ivDivIDCounter += 1
        ivDivisions.Add(pDivision)
        setDirty(True)
    End Sub
    ''' <summary>
    ''' The division's games and field time slots are removed before the division itself, so none
    ''' remain pointing at it.
    ''' </summary>
    Public Sub removeDivision(ByVal pDivision As Division)
        GameFactory.removeGamesByDivision(pDivision)
        ivFields.removeAllFieldTimeByDivision(pDivision)
        ivDivisions.Remove(pDivision)
        setDirty(True)
    End Sub
    ''' <summary>
    ''' Reads the divisions of [Global].ivTournament, not this instance's list, and reports True if
    ''' any is flagged dirty.
    ''' </summary>
    Public Function hasBadDivisions() As Boolean
        Dim div As Division
        Dim result As Boolean = False
        For Each div In [Global].ivTournament.getDivisions
            If div.isDirty = True Then result = True
        Next
        Return result
    End Function
    Public Sub setFieldCollection(ByVal pFields As FieldCollection)
        ivFields = pFields
        setDirty(True)
    End Sub
    Public Function getFieldCollection() As FieldCollection
        Return ivFields
    End Function
    Public Sub setName(ByVal pName As String)
        ivName = pName
        setDirty(True)
    End Sub
    Public Function getName() As String
        Return ivName
    End Function
    ''' <summary>
    ''' Writes the tournament row, then fields, then each division, then games, using INSERTs only.
    ''' </summary>
    Public Sub persist(ByVal pOleConnection As OleDbConnection)
        Dim cmd As New OleDbCommand
        cmd.Connection = pOleConnection
        cmd.CommandText = "INSERT INTO TOURNAMENT (Name ,DivIDCounter, FieldType, TeamFontSize, DetailFontSize)"
        With cmd
            ' The name goes through prepareForDB before being quoted, and the font sizes are
            ' BracketImageFactory's shared values.
            .CommandText &= " VALUES ('" & UtilityFunctions.prepareForDB(ivName) & "', " & CStr(ivDivIDCounter) & _
                            ", '" & Me.getFieldCollection.getFieldType & "', " & _
                            BracketImageFactory.TEAM_FONT_SIZE & ", " & _
                            BracketImageFactory.DETAIL_FONT_SIZE & ")"
        End With
        cmd.ExecuteNonQuery()
        ivFields.persist(pOleConnection)
        Dim div As Division
        For Each div In ivDivisions
            ' A failing division is reported and skipped, so the remaining divisions and the games
            ' are still written; errors from the tournament row or fields reach the caller.
            Try
                div.persist(pOleConnection)
            Catch ex As Exception
                MsgBox("Problem saving " & div.Name & ". Please contact customer support" & _
                      vbCrLf & "and report the following error:" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            End Try
        Next
        GameFactory.persist(pOleConnection)
        cmd.Dispose()
    End Sub
    ''' <summary>
    ''' The reader on the TOURNAMENT row must be closed before the same command runs the divisions
    ''' query.
    ''' </summary>
    Public Sub load(ByVal pOleConnection As OleDbConnection)
        Dim cmd As New OleDbCommand
        cmd.Connection = pOleConnection
        cmd.CommandText = "SELECT * FROM TOURNAMENT"
        Dim dr As OleDbDataReader = cmd.ExecuteReader
        Dim divCtr As Short
        Dim typeOfField As String
        Try
            dr.Read()
            setName(dr.Item("Name").Trim())
            divCtr = dr.Item("DivIDCounter")
            typeOfField = dr.Item("FieldType").Trim()
            ' Font sizes are read only for files stored by version 1.65 or later, compared as strings;
            ' older files keep the current values.
            If [Global].ivStoredVersion >= "1.65" Then
                BracketImageFactory.TEAM_FONT_SIZE = dr.Item("TeamFontSize")
                BracketImageFactory.DETAIL_FONT_SIZE = dr.Item("DetailFontSize")
            End If
            dr.Close()
        Catch
            dr.Close()
            cmd.Dispose()
            Throw
        End Try
        cmd.CommandText = "SELECT * FROM DIVISIONS"
        dr = cmd.ExecuteReader
        Dim div As Division
        Dim lngGameLength As Long
        While dr.Read()
            div = New Division
            div.setID(dr.Item("ID"))
            div.Name() = dr.Item("DivName").Trim()
            ' GameLength is stored as text holding a tick count, which becomes the TimeSpan.
            lngGameLength = dr.Item("GameLength").Trim()
            div.setGameLength(New TimeSpan(lngGameLength))
            div.setHasBracket(dr.Item("HasBracket"))
            If [Global].ivStoredVersion >= "1.60" Then
                div.setNeedsBracket(dr.Item("NeedsBracket"))
            Else
                ' Older files have no NeedsBracket column, so every division is assumed to need a
                ' bracket.
                div.setNeedsBracket(True)
            End If
            div.setHasPools(dr.Item("HasPools"))
            div.setDirty(dr.Item("Dirty"))
            If [Global].ivStoredVersion > "1.04" Then
                div.setTimeAssignmentType(CType(dr.Item("TimeType"), Division.BracketTimeType))
            Else
                'In this version, this property was not stored in the divs table so set it to the default
                div.setTimeAssignmentType(Division.BracketTimeType.ADVANCED_TIME)
            End If
            addDivision(div)
        End While
        dr.Close()
        ' addDivision bumped the counter once per row, so it is reset here from the stored value.
        ivDivIDCounter = divCtr
        ' Fields get their stored type before loading, games load before each division's
        ' constraints, teams, pools and brackets, and stubs are resolved only after every division
        ' is loaded.
        ivFields = New FieldCollection
        ivFields.setFieldType(typeOfField)
        ivFields.load(pOleConnection)
        GameFactory.load(pOleConnection)
        For Each div In ivDivisions
            div.loadConstraints(pOleConnection)
            div.loadTeams(pOleConnection)
            If div.hasPools = True Then div.loadPools(pOleConnection)
            If div.hasBracket = True Then div.loadBracket(pOleConnection)
        Next
        GameFactory.loadStubs()
        cmd.Dispose()
        ' Cleared last because setName and addDivision set the flag while loading.
        setDirty(False)
    End Sub

End Class
