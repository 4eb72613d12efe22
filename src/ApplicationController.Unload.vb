Partial Public Class ApplicationController
    ''' <summary>
    ''' Lets go of the current tournament. With pPrompt, unsaved changes are offered for saving
    ''' first; Cancel, or a save that does not happen, gives False and keeps the tournament.
    ''' </summary>
    Public Function unloadTournament(ByVal pPrompt As Boolean) As Boolean
        If [Global].ivTournament Is Nothing Then Return True
        If pPrompt And [Global].ivTournament.isDirty Then
            Select Case MsgBox("Do you want to save the changes to " & [Global].ivTournament.getName & "?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question)
                Case MsgBoxResult.Cancel
                    Return False
                Case MsgBoxResult.Yes
                    If Not saveTournament(False) Then Return False
            End Select
        End If
        switchToMode(APPLICATION_MODE.NO_TOURNAMENT)
        Return True
    End Function
End Class
