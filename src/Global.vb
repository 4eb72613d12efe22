Module [Global]
    Public Const VERSION = "1.70"
    Public ivStoredVersion As String = ""
    Public ivStoredDate As System.DateTime
    ''' <summary>
    ''' Set once in Main; forms reach the controller and main window through it.
    ''' </summary>
    Public AppController As ApplicationController
    ''' <summary>
    ''' Set to Nothing when switching to NO_TOURNAMENT.
    ''' </summary>
    Public ivTournament As Tournament
    Public ivApplicationMode As APPLICATION_MODE
    Public Const FILE_EXTENTION = "trn"
    Public Const FILE_DIALOG_FILTER = "Tournament Files (*.trn)|*.trn|All Files (*.*) |*.*"
End Module
