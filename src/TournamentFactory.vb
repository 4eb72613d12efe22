Imports System.Data.OleDb
Imports ADOX
Imports System.IO

Friend Module TournamentFactory

	''' <summary>
	''' Opens the Jet file, reads the first APPLICATION row into the module's stored version,
	''' date and mode, then hands the same open connection to a new Tournament so it can read
	''' everything else before the application switches to the stored mode. Returns True as soon
	''' as the file is found, before anything is read, and False after a message when it is not;
	''' exceptions raised while reading are not caught here.
	''' </summary>
	Public Function load(ByVal pFile As String) As Boolean
		Dim lOleConnection As OleDbConnection
		Dim lCommand As OleDbCommand
		Dim lReader As OleDbDataReader

		AppController.getMom.Cursor = Cursors.WaitCursor
		If UtilityFunctions.doesFileExist(pFile, True) Then
			load = True

			' Open the storage file
			lOleConnection = _
			 New OleDbConnection( _
			 "Provider=Microsoft.Jet.OLEDB.4.0;Password=;User ID=; Data Source=" & pFile & ";Mode=Share Deny None")
			' Mode=Share Deny None opens the file without denying other connections read or
			' write access.
			lOleConnection.Open()
			' Create a new command to retrieve the values from the APPLICATION table
			lCommand = New OleDbCommand
			lCommand.Connection = lOleConnection
			lCommand.CommandText = "SELECT * FROM APPLICATION"
			' Execute the command
			lReader = lCommand.ExecuteReader

			' Load the values from the APPLICATION table
			lReader.Read()
			' Only the first row is read; save empties APPLICATION and inserts exactly one
			' row, so a file saved by this code holds just that row. The stored version is
			' what save later compares to decide whether the file must be rebuilt.
			ivStoredVersion = CType(lReader("Version").Trim(), String)
			ivStoredDate = CType(lReader("CreateDate"), Date)
			ivApplicationMode = _
			 CType(CInt(lReader("Current_Mode")), APPLICATION_MODE)

			' The reader is closed before the Tournament uses the connection, because an open
			' data reader keeps its connection busy for other commands.
			lReader.Close()

			' Instantiate the tournament from the given file
			ivTournament = New Tournament
			' Replaces whatever tournament the module held before; the new one reads its own
			' tables through the still-open connection.
			ivTournament.load(lOleConnection)
			lOleConnection.Close()

			AppController.switchToMode(ivApplicationMode)


		Else
			MsgBox("Unable to locate file.")
			load = False
		End If
		AppController.getMom.Cursor = Cursors.Default

	End Function


	''' <summary>
	''' Writes the whole tournament into pFile and returns False when any step inside the Try
	''' fails. The order is fixed: back up an existing file, delete it if it has an older
	''' schema, build a template when no file is left, empty every table, insert the single
	''' APPLICATION row, let the Tournament persist the rest, then write the upload file. On
	''' failure the backup, when one exists, is copied back over pFile.
	''' </summary>
	Public Function save(ByVal pFile As String) As Boolean
		Dim lOleConnection As OleDbConnection
		Dim lCommand As New OleDbCommand
		Dim lSaveDate As Date
		Dim lCommandText As String
		Dim lSuccess As Boolean = True
		Dim lBackupFile As String = ""

		AppController.getMom.Cursor = Cursors.WaitCursor

		' Make a backup copy of the tournament db before we save
		If UtilityFunctions.doesFileExist(pFile, False) Then
			' The backup is the file's own name with .bak in its folder; for example
			' C:\Events\spring.mdb gives C:\Events\spring.bak.
			lBackupFile = Path.ChangeExtension(pFile, ".bak")
			File.Copy(pFile, lBackupFile, True)
		End If

		' If file is an old version, we have to delete it and create 
		' it anew because of changes to the schema w/ new db version
		If ivStoredVersion < "1.70" Then
			' The version test is a text comparison, so a stored "1.60" sorts before "1.70"
			' and the file is rebuilt; its old contents remain in the backup taken above.
			If UtilityFunctions.doesFileExist(pFile, False) Then
				File.Delete(pFile)
			End If
		End If

		' If the file was deleted (above) or does not exist yet
		' Create it using a template to force the auto-increment columns
		' to be recognized by Access REALLY RIDICULOUS!!!!
		If Not UtilityFunctions.doesFileExist(pFile, False) Then
			TournamentFactory.createTemplateDB(pFile)
		End If

		Try
			' Open the storage file
			lOleConnection = New OleDbConnection( _
			   "Provider=Microsoft.Jet.OLEDB.4.0;Password=;User ID=; Data Source=" & _
			   pFile & ";Mode=Share Deny None")
			lOleConnection.Open()

			' In some newer versions of Windows, the save functions 
			' fail if there is already data in the tables, so we
			' delete all rows from the tables so we can add them without
			' a primary key violation
			TournamentFactory.emptyAllTables(lOleConnection)

			' This command writes only the APPLICATION row and is disposed before persist,
			' which works through the connection alone.
			lCommand.Connection = lOleConnection
			' IMPLEMENTATION: we count on the field type to store 
			' the format.  This allows us to track when we save
			' a db with the additional attributes.
			lSaveDate = Date.Now()
			' The literal "1.70" is used three times in save: as the rebuild threshold, as the
			' value written here and as the value kept in ivStoredVersion. Keeping them equal
			' means a file saved by this code is not rebuilt on its next save.
			lCommandText = "INSERT INTO APPLICATION (Version,CreateDate,Current_Mode) "
			' Current_Mode is written as the enum's integer value; load reads it back through
			' CInt and CType.
			lCommandText = lCommandText & _
			  "values ('1.70', '" & _
			  Format(lSaveDate, "g") & _
			  "', " & CInt(ivApplicationMode) & ")"
			lCommand.CommandText = lCommandText
			lCommand.ExecuteNonQuery()
			' Assigned only after the insert succeeds, so a save that fails earlier keeps the
			' old stored version and the next save makes the same rebuild decision.
			ivStoredVersion = "1.70"
			ivStoredDate = lSaveDate

			lCommand.Dispose()

			' The Tournament writes all other tables through this connection; they were
			' emptied above, so no rows from the previous save remain beside the new ones.
			ivTournament.persist(lOleConnection)
			lOleConnection.Close()

			' Runs only after the database write and the connection close have succeeded;
			' writeLUSAFile handles its own errors, so a problem with the upload file never
			' turns the result into False.
			If AppController.passRegisteredRestriction(False) Then
				TournamentFactory.writeLUSAFile(pFile)
			End If
		Catch ex As Exception
			' A backup exists only when pFile existed before this save; for a new path there
			' is nothing to restore, and the method returns False without a message.
			lSuccess = False
			' The connection is closed first, so the file is free for the restore copy.
			If lOleConnection IsNot Nothing Then lOleConnection.Close()
			If UtilityFunctions.doesFileExist(lBackupFile, False) Then
				File.Copy(lBackupFile, pFile, True)
				MsgBox("Problem saving " & pFile & ControlChars.Cr & _
				  ex.Message() & ControlChars.Cr & _
				  "Backup file has been restored.")
			End If

		Finally
			' Runs on success and failure, so the wait cursor set at the start is cleared once
			' the Try has been entered.
			AppController.getMom.Cursor = Cursors.Default
		End Try
		Return lSuccess
	End Function

	''' <summary>
	''' Writes a plain-text upload file beside the database: a format header, the tournament
	''' name, then for each division a block holding its name and, when present, its pool games,
	''' pool rankings and bracket as HTML in the upload color scheme. Each HTML section sits
	''' between its own BEGIN_ and END_ marker lines. Errors show a message and go no further,
	''' so save is not affected.
	''' </summary>
	Private Sub writeLUSAFile(ByVal pFile As String)
		Dim lFileNumber As Integer
		Dim lFileName As String
		Dim lDiv As Division

		' We dont write a LUSA file for the registered version
		' since no registered customers are using the LUSA interface
		' Help button.  Only will source customers use this.
		' Write the LUSA upload file.
		Try
			lFileName = Trim(pFile)

			' Everything from the last dot onward is replaced by .lusa, so
			' C:\Events\spring.mdb becomes C:\Events\spring.lusa; with no dot, LastIndexOf
			' gives -1, Remove throws and the Catch below reports it.
			lFileName = lFileName.Remove(lFileName.LastIndexOf("."), _
			  lFileName.Length - lFileName.LastIndexOf("."))
			lFileName = lFileName & ".lusa"

			' FreeFile returns an unused number for the classic VB file functions, and Output
			' mode creates the file or overwrites an existing one.
			lFileNumber = FreeFile()
			FileOpen(lFileNumber, lFileName, OpenMode.Output)

			PrintLine(lFileNumber, "Format LUSA1.2T")
			PrintLine(lFileNumber, ivTournament.getName())
			For Each lDiv In ivTournament.getDivisions()
				PrintLine(lFileNumber, "BEGIN_DIVISION")
				PrintLine(lFileNumber, lDiv.Name)
				' A division may have pools, a bracket, both or neither; with neither, its
				' block holds just the name line.
				If lDiv.hasPools Then
					PrintLine(lFileNumber, "BEGIN_POOL_GAMES")
					PrintLine(lFileNumber, HTMLFactory.generatePoolHTML(lDiv, _
					  New HTMLColorScheme(HTMLColorScheme.COLOR_SCHEME.FOR_UPLOAD)))
					PrintLine(lFileNumber, "END_POOL_GAMES")

					PrintLine(lFileNumber, "BEGIN_POOL_RANKINGS")
					PrintLine(lFileNumber, HTMLFactory.generatePoolRankingHTML(lDiv, _
					  New HTMLColorScheme(HTMLColorScheme.COLOR_SCHEME.FOR_UPLOAD)))
					PrintLine(lFileNumber, "END_POOL_RANKINGS")
				End If
				If lDiv.hasBracket Then
					PrintLine(lFileNumber, "BEGIN_BRACKET")
					PrintLine(lFileNumber, HTMLFactory.generateBracketHTML(lDiv, _
					  New HTMLColorScheme(HTMLColorScheme.COLOR_SCHEME.FOR_UPLOAD)))
					PrintLine(lFileNumber, "END_BRACKET")
				End If

				PrintLine(lFileNumber, "END_DIVISION")
			Next
		Catch ex As Exception
			MsgBox("Problem creating LUSA file:" & lFileName & ControlChars.Cr & _
			  ex.Message() & ControlChars.Cr)
		Finally
			FileClose(lFileNumber)
		End Try
	End Sub

	' Create tables explicitly, column by column
	' Creating these tables using the ADO API results in problems
	' with the AUTOINCREMENT columns.  See comments in code.
	Private Function createTablesWithAutoIncrementColumns( _
	ByVal pFile As String)
		Dim lOleConnection As OleDbConnection
		Dim lCommand As OleDbCommand
		Dim lCommandText As String

		lCommand = New OleDbCommand
		' Opens a second connection to the file the catalog has just created; createTemplateDB
		' calls this between appending FIELDS and TEAMS, so the file must already exist.
		lOleConnection = _
		  New OleDbConnection( _
		  "Provider=Microsoft.Jet.OLEDB.4.0;Password=;User ID=; Data Source=" & pFile & ";Mode=Share Deny None")
		lOleConnection.Open()
		lCommand.Connection = lOleConnection

		' TIMESLOTS and FIELD_OPENINGS are the only tables with a primary key and generated
		' IDs; every other table holds its IDs in plain integer columns without a key.
		lCommandText = "CREATE TABLE TIMESLOTS " & _
		  "(ID AUTOINCREMENT PRIMARY KEY, " & _
		  "FieldOpeningID Number, " & _
		  "FieldID Number, " & _
		  "StartTime Date, " & _
		  "Round Number, " & _
		  "RoundType Number, " & _
		  "GameID Number)"
		lCommand.CommandText = lCommandText
		lCommand.ExecuteNonQuery()

		'This is a hack because Jet is unable to interpret the type "AUTOINCREMENT"
		' When accessing the "CREATE TABLE" method on the catalogue class ???
		' However, it can interpret a column in the create statement as autoincrement!
		lCommandText = "CREATE TABLE FIELD_OPENINGS " & _
		  "(ID AUTOINCREMENT PRIMARY KEY, " & _
		  "OpenTime Date, " & _
		  "CloseTime Date, " & _
		  "SlotDate Date, "

		lCommandText = lCommandText & _
		  "DivisionID Number, " & _
		  "Round Number, " & _
		  "FieldID Number, " & _
		  "RoundType Number)"
		lCommand.CommandText = lCommandText
		lCommand.ExecuteNonQuery()


		lCommand.Dispose()
		lOleConnection.Close()
	End Function


	' This creates a db from scratch using the OLEDB layer.
	' There can only be one INDEX per table is a restriction of
	' the Jet DB when using the OLEDB layer.
	' Additionally, the OLEDB layer caused problems (for MSDE server only) 
	' when defining the ID column with the Autoincrement type
	' Therefore the ID column for each table is defined in the Command
	' Create statement, not here
	Private Function createTemplateDB(ByVal pFile As String)
		Dim lADOXCatalog As Catalog
		Dim lTableDef As Table

		' Catalog.Create makes the new Jet database file at pFile; save calls this only when
		' no file is present there.
		lADOXCatalog = New Catalog
		lADOXCatalog.Create( _
		  "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & pFile)
		' Each table is described column by column and appended to the catalog, which creates
		' it in the file; the one Table variable is reused for every table, and none of these
		' tables gets a key.
		lTableDef = New Table
		' Create a table def to hold the application settings
		lTableDef.Name = "APPLICATION"
		lTableDef.Columns.Append("Version", ADOX.DataTypeEnum.adWChar, 255)
		lTableDef.Columns.Append("CreateDate", ADOX.DataTypeEnum.adDate)
		lTableDef.Columns.Append("Current_Mode", ADOX.DataTypeEnum.adInteger)
		lADOXCatalog.Tables.Append(lTableDef)

		' Create a table def to hold the tournament
		lTableDef = New Table
		lTableDef.Name = "TOURNAMENT"
		lTableDef.Columns.Append("Name", ADOX.DataTypeEnum.adWChar, 255)
		lTableDef.Columns.Append("DivIDCounter", ADOX.DataTypeEnum.adInteger)
		lTableDef.Columns.Append("FieldType", ADOX.DataTypeEnum.adWChar, 255)
		lTableDef.Columns.Append("TeamFontSize", ADOX.DataTypeEnum.adInteger)
		lTableDef.Columns.Append("DetailFontSize", ADOX.DataTypeEnum.adInteger)
		lADOXCatalog.Tables.Append(lTableDef)

		' Create a table def to hold the divisions
		lTableDef = New Table
		lTableDef.Name = "DIVISIONS"
		lTableDef.Columns.Append("ID", ADOX.DataTypeEnum.adInteger)
		lTableDef.Columns.Append("DivName", ADOX.DataTypeEnum.adWChar, 255)
		lTableDef.Columns.Append("GameLength", ADOX.DataTypeEnum.adWChar, 255)
		lTableDef.Columns.Append("HasBracket", ADOX.DataTypeEnum.adBoolean)
		lTableDef.Columns.Append("NeedsBracket", ADOX.DataTypeEnum.adBoolean)
		lTableDef.Columns.Append("HasPools", ADOX.DataTypeEnum.adBoolean)
		lTableDef.Columns.Append("TimeType", ADOX.DataTypeEnum.adInteger)
		lTableDef.Columns.Append("Dirty", ADOX.DataTypeEnum.adBoolean)
		lADOXCatalog.Tables.Append(lTableDef)

		' Create a table def to hold the placement constraints for the
		' division
		lTableDef = New Table
		' This table, like BRACKETS, BRACKET_NODES, POOLTEAMS, POOLGAMES, POOLSETTINGS, TEAMS
		' and GAMES, holds a DivisionID column tying each row to its division.
		lTableDef.Name = "PLACEMENT_CONSTRAINTS"
		lTableDef.Columns.Append("PoolMaxGamesPerDay", ADOX.DataTypeEnum.adInteger)
		lTableDef.Columns.Append("WinnersMaxGamesPerDay", ADOX.DataTypeEnum.adInteger)
		lTableDef.Columns.Append("ConsolationMaxGamesPerDay", ADOX.DataTypeEnum.adInteger)
		' The minimum times between games are stored as text, like GameLength in DIVISIONS.
		lTableDef.Columns.Append("PoolMinTimeBetween", ADOX.DataTypeEnum.adWChar, 255)
		lTableDef.Columns.Append("WinnerMinTimeBetween", ADOX.DataTypeEnum.adWChar, 255)
		lTableDef.Columns.Append("ConsolationMinTimeBetween", ADOX.DataTypeEnum.adWChar, 255)
		lTableDef.Columns.Append("DivisionID", ADOX.DataTypeEnum.adInteger)
		lADOXCatalog.Tables.Append(lTableDef)

		' Create a table def to hold the Fields
		lTableDef = New Table
		lTableDef.Name = "FIELDS"
		lTableDef.Columns.Append("ID", ADOX.DataTypeEnum.adInteger)
		lTableDef.Columns.Append("Name", ADOX.DataTypeEnum.adWChar, 255)
		lADOXCatalog.Tables.Append(lTableDef)

		' TIMESLOTS and FIELD_OPENINGS are made here through SQL, since their AUTOINCREMENT
		' IDs are not defined through these column appends.
		TournamentFactory.createTablesWithAutoIncrementColumns(pFile)

		' Create a table def to hold the Teams
		lTableDef = New Table
		lTableDef.Name = "TEAMS"
		lTableDef.Columns.Append("ID", ADOX.DataTypeEnum.adInteger)
		lTableDef.Columns.Append("DivisionID", ADOX.DataTypeEnum.adInteger)
		lTableDef.Columns.Append("Name", ADOX.DataTypeEnum.adWChar, 255)
		lTableDef.Columns.Append("Seed", ADOX.DataTypeEnum.adInteger)
		lADOXCatalog.Tables.Append(lTableDef)

		'  Create a table to persist a bracket constraints from a bracket
		lTableDef = New Table
		lTableDef.Name = "BRACKETS"
		lTableDef.Columns.Append("Rounds", ADOX.DataTypeEnum.adInteger)
		lTableDef.Columns.Append("MaxTeamSize", ADOX.DataTypeEnum.adInteger)
		lTableDef.Columns.Append("SeedType", ADOX.DataTypeEnum.adInteger)
		lTableDef.Columns.Append("DrawHomeOnTop", ADOX.DataTypeEnum.adBoolean)
		lTableDef.Columns.Append("HasTeamsAssigned", ADOX.DataTypeEnum.adBoolean)
		lTableDef.Columns.Append("BracketType", ADOX.DataTypeEnum.adInteger)
		lTableDef.Columns.Append("NumLevels", ADOX.DataTypeEnum.adInteger)
		lTableDef.Columns.Append("FromPool", ADOX.DataTypeEnum.adBoolean)
		lTableDef.Columns.Append("DivisionID", ADOX.DataTypeEnum.adInteger)

		lADOXCatalog.Tables.Append(lTableDef)

		'  Create a table to persist a bracketnodes from a bracket
		lTableDef = New Table
		lTableDef.Name = "BRACKET_NODES"
		lTableDef.Columns.Append("SeqID", ADOX.DataTypeEnum.adInteger)
		lTableDef.Columns.Append("DivisionID", ADOX.DataTypeEnum.adInteger)
		lTableDef.Columns.Append("Round", ADOX.DataTypeEnum.adInteger)
		lTableDef.Columns.Append("TopTeamID", ADOX.DataTypeEnum.adInteger)
		lTableDef.Columns.Append("BottomTeamID", ADOX.DataTypeEnum.adInteger)
		lTableDef.Columns.Append("GameID", ADOX.DataTypeEnum.adInteger)
		lTableDef.Columns.Append("WinnerNodeID", ADOX.DataTypeEnum.adInteger)
		lTableDef.Columns.Append("LoserNodeID", ADOX.DataTypeEnum.adInteger)
		lTableDef.Columns.Append("PreviousBottomNodeID", ADOX.DataTypeEnum.adInteger)
		lTableDef.Columns.Append("PreviousTopNodeID", ADOX.DataTypeEnum.adInteger)
		lTableDef.Columns.Append("TopSeedNum", ADOX.DataTypeEnum.adInteger)
		lTableDef.Columns.Append("BottomSeedNum", ADOX.DataTypeEnum.adInteger)
		lTableDef.Columns.Append("FromPool", ADOX.DataTypeEnum.adBoolean)
		lTableDef.Columns.Append("LevelId", ADOX.DataTypeEnum.adInteger)
		lTableDef.Columns.Append("TopPoolID", ADOX.DataTypeEnum.adInteger)
		lTableDef.Columns.Append("BottomPoolID", ADOX.DataTypeEnum.adInteger)
		lTableDef.Columns.Append("TopPoolRank", ADOX.DataTypeEnum.adInteger)
		lTableDef.Columns.Append("BottomPoolRank", ADOX.DataTypeEnum.adInteger)

		lADOXCatalog.Tables.Append(lTableDef)

		' Create a table def to hold the Pool Teams
		lTableDef = New Table
		lTableDef.Name = "POOLTEAMS"
		lTableDef.Columns.Append("ID", ADOX.DataTypeEnum.adInteger)
		lTableDef.Columns.Append("TeamID", ADOX.DataTypeEnum.adInteger)
		lTableDef.Columns.Append("DivisionID", ADOX.DataTypeEnum.adInteger)
		lADOXCatalog.Tables.Append(lTableDef)

		' Create a table to hold the Pool Games
		lTableDef = New Table
		lTableDef.Name = "POOLGAMES"
		lTableDef.Columns.Append("PoolID", ADOX.DataTypeEnum.adInteger)
		lTableDef.Columns.Append("GameID", ADOX.DataTypeEnum.adInteger)
		lTableDef.Columns.Append("Round", ADOX.DataTypeEnum.adInteger)
		lTableDef.Columns.Append("RoundType", ADOX.DataTypeEnum.adInteger)
		lTableDef.Columns.Append("DivisionID", ADOX.DataTypeEnum.adInteger)
		lADOXCatalog.Tables.Append(lTableDef)

		' Create a table def to hold the pool settings from this division
		lTableDef = New Table
		lTableDef.Name = "POOLSETTINGS"
		lTableDef.Columns.Append("NumPools", ADOX.DataTypeEnum.adInteger)
		lTableDef.Columns.Append("NumRounds", ADOX.DataTypeEnum.adInteger)
		lTableDef.Columns.Append("SeedType", ADOX.DataTypeEnum.adInteger)
		lTableDef.Columns.Append("NumPoolWin", ADOX.DataTypeEnum.adInteger)
		lTableDef.Columns.Append("TieBreaker", ADOX.DataTypeEnum.adInteger)
		lTableDef.Columns.Append("WinPointScale", ADOX.DataTypeEnum.adInteger)
		lTableDef.Columns.Append("LossPointScale", ADOX.DataTypeEnum.adInteger)
		lTableDef.Columns.Append("TiePointScale", ADOX.DataTypeEnum.adInteger)
		lTableDef.Columns.Append("DivisionID", ADOX.DataTypeEnum.adInteger)
		lADOXCatalog.Tables.Append(lTableDef)

		' Create a table def to hold the games
		lTableDef = New Table
		lTableDef.Name = "GAMES"
		lTableDef.Columns.Append("DivisionID", ADOX.DataTypeEnum.adInteger)
		lTableDef.Columns.Append("HomeTeamID", ADOX.DataTypeEnum.adInteger)
		lTableDef.Columns.Append("AwayTeamID", ADOX.DataTypeEnum.adInteger)
		lTableDef.Columns.Append("HomeScore", ADOX.DataTypeEnum.adInteger)
		lTableDef.Columns.Append("AwayScore", ADOX.DataTypeEnum.adInteger)
		lTableDef.Columns.Append("TimeSlotID", ADOX.DataTypeEnum.adInteger)
		lTableDef.Columns.Append("State", ADOX.DataTypeEnum.adInteger)
		lTableDef.Columns.Append("ID", ADOX.DataTypeEnum.adInteger)
		lADOXCatalog.Tables.Append(lTableDef)

		' No return type is declared and the result is always Nothing; save ignores it.
		Return Nothing
	End Function


	''' <summary>
	''' Deletes every row from each of the fourteen tables the template creates, on the caller's
	''' open connection. A table absent from the file makes its DELETE throw, which reaches
	''' save's Catch. A table added to createTemplateDB has to be added here too, or its rows
	''' from the previous save would stay beside the new ones.
	''' </summary>
	Private Sub emptyAllTables( _
	  ByVal pOleConnection As OleDbConnection)
		Dim lCommand As OleDbCommand
		Dim lCommandText As String

		lCommand = New OleDbCommand
		lCommand.Connection = pOleConnection

		lCommandText = "DELETE * FROM APPLICATION"
		lCommand.CommandText = lCommandText
		lCommand.ExecuteNonQuery()
		lCommandText = "DELETE * FROM TOURNAMENT"
		lCommand.CommandText = lCommandText
		lCommand.ExecuteNonQuery()
		lCommandText = "DELETE * FROM DIVISIONS"
		lCommand.CommandText = lCommandText
		lCommand.ExecuteNonQuery()
		lCommandText = "DELETE * FROM PLACEMENT_CONSTRAINTS"
		lCommand.CommandText = lCommandText
		lCommand.ExecuteNonQuery()
		lCommandText = "DELETE * FROM FIELDS"
		lCommand.CommandText = lCommandText
		lCommand.ExecuteNonQuery()

		lCommandText = "DELETE * FROM FIELD_OPENINGS"
		lCommand.CommandText = lCommandText
		lCommand.ExecuteNonQuery()

		lCommandText = "DELETE * FROM TIMESLOTS"
		lCommand.CommandText = lCommandText
		lCommand.ExecuteNonQuery()

		lCommandText = "DELETE * FROM TEAMS"
		lCommand.CommandText = lCommandText
		lCommand.ExecuteNonQuery()

		lCommandText = "DELETE * FROM BRACKETS"
		lCommand.CommandText = lCommandText
		lCommand.ExecuteNonQuery()

		lCommandText = "DELETE * FROM BRACKET_NODES"
		lCommand.CommandText = lCommandText
		lCommand.ExecuteNonQuery()

		lCommandText = "DELETE * FROM POOLTEAMS"
		lCommand.CommandText = lCommandText
		lCommand.ExecuteNonQuery()

		lCommandText = "DELETE * FROM POOLGAMES"
		lCommand.CommandText = lCommandText
		lCommand.ExecuteNonQuery()

		lCommandText = "DELETE * FROM POOLSETTINGS"
		lCommand.CommandText = lCommandText
		lCommand.ExecuteNonQuery()

		lCommandText = "DELETE * FROM GAMES"
		lCommand.CommandText = lCommandText
		lCommand.ExecuteNonQuery()

		lCommand.Dispose()
	End Sub

End Module
