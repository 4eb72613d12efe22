' Stand-in for ADOX (Microsoft ADO Extensions for DDL), the COM library the program used to
' create its Jet database file and tables. It creates them in SQLite through the
' System.Data.OleDb stand-in in OleDb.vb, with only the members the program calls.
Imports System.Collections.Generic
Imports System.Data.OleDb

Namespace Global.ADOX

    ' The SQLite column type of each value is at the same position in Columns.ivSqliteTypes.
    Public Enum DataTypeEnum
        adBoolean
        adDate
        adInteger
        adWChar
    End Enum

    Public Class Catalog
        Public ReadOnly Tables As New Tables(Me)
        Friend ivConnectionString As String

        ' Opening the connection creates the database file.
        Public Sub Create(ByVal pConnectionString As String)
            ivConnectionString = pConnectionString
            Dim lConnection As New OleDbConnection(pConnectionString)
            lConnection.Open()
            lConnection.Close()
        End Sub
    End Class

    Public Class Tables
        Private ivCatalog As Catalog

        Friend Sub New(ByVal pCatalog As Catalog)
            ivCatalog = pCatalog
        End Sub

        ' Creates the table in the catalog's database file.
        Public Sub Append(ByVal pTable As Table)
            Dim lConnection As New OleDbConnection(ivCatalog.ivConnectionString)
            Dim lCommand As New OleDbCommand
            lConnection.Open()
            lCommand.Connection = lConnection
            lCommand.CommandText = "CREATE TABLE " & pTable.Name & " (" & String.Join(", ", pTable.Columns) & ")"
            lCommand.ExecuteNonQuery()
            lConnection.Close()
        End Sub
    End Class

    Public Class Table
        Public Name As String
        Public ReadOnly Columns As New Columns
    End Class

    ' Holds the column definitions in SQLite's dialect. BIT and INT make Mono.Data.Sqlite
    ' return Boolean and Integer; dates are kept as the text the program writes, in DATETEXT
    ' columns that the OleDb reader returns as dates. SQLite text has no fixed size, so pSize
    ' is not used.
    Public Class Columns
        Inherits List(Of String)

        Private Shared ReadOnly ivSqliteTypes() As String = {"BIT", "DATETEXT", "INT", "TEXT"}

        Public Sub Append(ByVal pName As String, ByVal pType As DataTypeEnum, Optional ByVal pSize As Integer = 0)
            Add(pName & " " & ivSqliteTypes(pType))
        End Sub
    End Class

End Namespace
