Imports System.Data.OleDb

''' <summary>
''' A start time on a field that can be tied to a round, a round type and a game, and saved to the
''' TIMESLOTS table.
''' </summary>
Public Class TimeSlot

    ''' <summary>
    ''' Round value for a slot that no round has claimed.
    ''' </summary>
    Public Const NO_ROUND As Integer = -1

    ''' <summary>
    ''' 0 marks a slot that has not yet been saved; persist then inserts it and reads back its ID.
    ''' </summary>
    Private ivID As Long = 0
    Private ivField As Field 'Field Reference
    Private ivTBDField As Field 'TBDField Reference
    Private ivTime As Date
    Private ivRound As Short
    Private ivRoundType As ROUND_TYPE
    ''' <summary>
    ''' Set through setSelfGameRef; isAssigned tests only this reference.
    ''' </summary>
    Private ivGame As Game

    Public Sub New()
    End Sub

    Public Sub setID(ByVal pID As Integer)
        ivID = pID
    End Sub

    Public Function getID() As Integer
        Return ivID
    End Function

    Public Sub setField(ByVal pField As Field)
        ivField = pField
    End Sub

    Public Function getField() As Field
        Return ivField
    End Function

    Public Sub setTBDField(ByVal pField As Field)
        ivTBDField = pField
    End Sub

    Public Function getTBDField() As Field
        Return ivTBDField
    End Function

    Public Sub setRound(ByVal pRound As Short)
        ivRound = pRound
    End Sub

    Public Function getRound() As Short
        Return ivRound
    End Function

    Public Sub setTime(ByVal pTime As Date)
        ivTime = pTime
    End Sub

    Public Function getTime() As Date
        Return ivTime
    End Function

    'Type is the generation that this slot is refering to
    Public Sub setRoundType(ByVal pType As ROUND_TYPE)
        ivRoundType = pType
    End Sub

    Public Function getRoundType() As ROUND_TYPE
        Return ivRoundType
    End Function

    Public Sub setSelfGameRef(ByVal pGame As Game)
        ivGame = pGame
    End Sub

    Public Function getGame() As Game
        Return ivGame
    End Function

    Public Function isAssigned() As Boolean
        Return Not (ivGame Is Nothing)
    End Function

    ''' <summary>
    ''' Inserts the slot under pFieldOpeningID. OleDb binds ? placeholders by position, so the
    ''' parameters must be added in column order; their names play no part in matching.
    ''' </summary>
    Public Sub persist(ByVal pOleConnection As OleDb.OleDbConnection, ByVal pFieldOpeningID As Short)
        Dim lvOleCommand As New OleDbCommand
        lvOleCommand.Connection = pOleConnection
        ' A new slot's ID is left to the database to assign and is then looked up; a saved slot is
        ' inserted with its known ID.
        If Me.getID = 0 Then

            lvOleCommand.CommandText = "INSERT INTO TIMESLOTS (FieldOpeningID,FieldID,StartTime,Round,RoundType,GameID)"

            ' A slot with no game is stored with GameID 0.
            Dim lvGameId As Integer = 0
            If ivGame IsNot Nothing Then
                lvGameId = ivGame.getID
            End If
            With lvOleCommand
                .CommandText &= " VALUES (?,?,?,?,?,?)"
                .Parameters.AddWithValue("@FieldOpeningID", CInt(pFieldOpeningID))
                .Parameters.AddWithValue("@FieldID", CInt(ivField.ID))
                .Parameters.AddWithValue("@StartTime", Format(ivTime, "g"))
                .Parameters.AddWithValue("@Round", CInt(getRound()))
                .Parameters.AddWithValue("@RoundType", CInt(getRoundType()))
                .Parameters.AddWithValue("@GameID", lvGameId)
            End With
            lvOleCommand.ExecuteNonQuery()

            'need to read back ID from this field in order to set the persistent ID on this object.
            lvOleCommand.Parameters.Clear()
            ' The read-back matches every stored column except the start time. That time is
            ' compared by its formatted text in the loop below, since several slots in one opening
            ' can share round, type and game. The first row whose time text matches supplies the
            ' ID.
            lvOleCommand.CommandText = "SELECT ID, StartTime FROM TIMESLOTS WHERE FieldOpeningID = ? AND FieldID = ? AND Round = ? AND RoundType = ? AND GameID = ?"
            lvOleCommand.Parameters.AddWithValue("@FieldOpeningID", CInt(pFieldOpeningID))
            lvOleCommand.Parameters.AddWithValue("@FieldID", CInt(ivField.ID))
            lvOleCommand.Parameters.AddWithValue("@Round", CInt(getRound()))
            lvOleCommand.Parameters.AddWithValue("@RoundType", CInt(getRoundType()))
            lvOleCommand.Parameters.AddWithValue("@GameID", lvGameId)
            Dim lvReader As OleDbDataReader
            lvReader = lvOleCommand.ExecuteReader()
            Dim lvMatchFound As Boolean = False
            While lvReader.Read And Not lvMatchFound
                If (Format(lvReader.Item("StartTime"), "g").CompareTo(Format(ivTime, "g"))) = 0 Then
                    lvMatchFound = True
                    Me.setID(lvReader.Item("ID"))
                End If
            End While

            ' With no match the ID stays 0, so the next persist inserts the slot as new again.
            If Not lvMatchFound Then
                MsgBox("problem timeslot")
            End If
            lvReader.Close()

        Else

            lvOleCommand.CommandText = "INSERT INTO TIMESLOTS (ID,FieldOpeningID,FieldID,StartTime,Round,RoundType,GameID)"

            Dim lvGameId As Integer = 0
            If ivGame IsNot Nothing Then
                lvGameId = ivGame.getID
            End If
            With lvOleCommand
                .CommandText &= " VALUES (?,?,?,?,?,?,?)"
                .Parameters.AddWithValue("@ID", getID())
                .Parameters.AddWithValue("@FieldOpeningID", CInt(pFieldOpeningID))
                .Parameters.AddWithValue("@FieldID", CInt(ivField.ID))
                .Parameters.AddWithValue("@StartTime", Format(ivTime, "g"))
                .Parameters.AddWithValue("@Round", CInt(getRound()))
                .Parameters.AddWithValue("@RoundType", CInt(getRoundType()))
                .Parameters.AddWithValue("@GameID", lvGameId)
            End With
            lvOleCommand.ExecuteNonQuery()
        End If
        lvOleCommand.Dispose()
    End Sub

End Class
