' Stand-in for System.Data.OleDb with the Jet 4.0 provider, which Mono does not implement.
' It keeps only the members the program calls and hands the work to SQLite through
' Mono.Data.Sqlite: the Data Source of the Jet connection string names the SQLite file,
' ? parameters bind by position (names are ignored) and the Jet forms in the program's SQL
' are rewritten to SQLite's dialect before they run.
Imports System.Collections.Generic
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    ' SQLite keeps each value's own type, so the declared type is not needed.
    Public Enum OleDbType
        [Integer]
        SmallInt
        VarWChar
    End Enum

    Public Class OleDbConnection
        Friend ivSqlite As SqliteConnection

        Public Sub New(ByVal pConnectionString As String)
            For Each lPart As String In pConnectionString.Split(";"c)
                Dim lPair() As String = lPart.Split(New Char() {"="c}, 2)
                If lPair(0).Trim().ToLower() = "data source" Then
                    ivSqlite = New SqliteConnection("Data Source=" & lPair(1).Trim())
                End If
            Next
        End Sub

        Public Sub Open()
            ivSqlite.Open()
        End Sub

        Public Sub Close()
            ivSqlite.Close()
        End Sub
    End Class

    Public Class OleDbParameter
        Public Value As Object

        Public Sub New(ByVal pName As String, ByVal pValue As Object)
            Value = pValue
        End Sub
    End Class

    Public Class OleDbParameterCollection
        Inherits List(Of OleDbParameter)

        Public Overloads Function Add(ByVal pName As String, ByVal pType As OleDbType) As OleDbParameter
            Return AddWithValue(pName, Nothing)
        End Function

        Public Function AddWithValue(ByVal pName As String, ByVal pValue As Object) As OleDbParameter
            AddWithValue = New OleDbParameter(pName, pValue)
            Add(AddWithValue)
        End Function
    End Class

    ' Each execution runs a new SQLite command that is disposed when it is done (for a reader,
    ' when the reader is closed), so Dispose has nothing left to free.
    Public Class OleDbCommand
        Public Connection As OleDbConnection
        Public CommandText As String
        Public ReadOnly Parameters As New OleDbParameterCollection

        Public Function ExecuteNonQuery() As Integer
            Using lCommand As SqliteCommand = toSqlite()
                Return lCommand.ExecuteNonQuery()
            End Using
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Dim lCommand As SqliteCommand = toSqlite()
            Return New OleDbDataReader(lCommand, lCommand.ExecuteReader())
        End Function

        Public Sub Dispose()
        End Sub

        Private Function toSqlite() As SqliteCommand
            Dim lSql As String = Regex.Replace(CommandText, "^DELETE \* FROM", "DELETE FROM", RegexOptions.IgnoreCase)
            If lSql.StartsWith("CREATE TABLE", StringComparison.OrdinalIgnoreCase) Then
                ' ID AUTOINCREMENT PRIMARY KEY becomes ID INTEGER PRIMARY KEY AUTOINCREMENT.
                lSql = Regex.Replace(lSql, "\bAUTOINCREMENT PRIMARY KEY\b", "INTEGER PRIMARY KEY AUTOINCREMENT", RegexOptions.IgnoreCase)
                lSql = Regex.Replace(lSql, "\bNumber\b", "INT", RegexOptions.IgnoreCase)
                ' The program writes dates as text; a SQLite date column would make Mono.Data.Sqlite
                ' parse that text as an ISO date, so the reader turns DATETEXT back into a Date.
                lSql = Regex.Replace(lSql, "\bDate\b", "DATETEXT", RegexOptions.IgnoreCase)
            End If
            toSqlite = New SqliteCommand(lSql, Connection.ivSqlite)
            For Each lParameter As OleDbParameter In Parameters
                toSqlite.Parameters.Add(New SqliteParameter With {.Value = lParameter.Value})
            Next
        End Function
    End Class

    Public Class OleDbDataReader
        Private ivCommand As SqliteCommand
        Private ivReader As SqliteDataReader

        Friend Sub New(ByVal pCommand As SqliteCommand, ByVal pReader As SqliteDataReader)
            ivCommand = pCommand
            ivReader = pReader
        End Sub

        Public Function Read() As Boolean
            Return ivReader.Read()
        End Function

        ' A Date column comes back as a Date, as Jet gives it.
        Default Public ReadOnly Property Item(ByVal pName As String) As Object
            Get
                Item = ivReader(pName)
                If TypeOf Item Is String AndAlso ivReader.GetDataTypeName(ivReader.GetOrdinal(pName)) = "DATETEXT" Then Item = CDate(Item)
            End Get
        End Property

        Public Sub Close()
            ivReader.Close()
            ivCommand.Dispose()
        End Sub
    End Class

End Namespace
