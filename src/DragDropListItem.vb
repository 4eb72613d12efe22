''' <summary>
''' A list-view row that carries a scheduled game and its time slot while it is dragged between the
''' clipboard list and the schedule interface. It also records which of those two sides it came
''' from.
''' </summary>
Public Class DragDropListItem
    Inherits System.Windows.Forms.ListViewItem

    Private ivGame As Game
    Private ivTimeSlot As TimeSlot
    ''' <summary>
    ''' Starts as NONE and changes only when a caller sets source.
    ''' </summary>
    Private ivFromLocation As ITEM_SOURCE = ITEM_SOURCE.NONE

    Public Sub New(ByVal pString As String)
        MyBase.New()
        Me.Text = pString

    End Sub

    Public Property source() As ITEM_SOURCE
        Get
            Return ivFromLocation
        End Get
        Set(ByVal Value As ITEM_SOURCE)
            ivFromLocation = Value

        End Set
    End Property

    Public Sub setGame(ByVal pGame As Game)
        ivGame = pGame

    End Sub

    Public Function getGame() As Game
        Return ivGame

    End Function

    Public Sub setTimeSlot(ByVal pTimeSlot As TimeSlot)
        ivTimeSlot = pTimeSlot

    End Sub

    Public Function getTimeSlot() As TimeSlot
        Return ivTimeSlot

    End Function

    Public Function isDragable() As Boolean
        ' Draggable only when the game is scheduled and its state is neither BYE nor NO_GAME.
        ' setGame must have been called first, since getGame is used directly.
        Return getGame.isScheduled And Not (getGame.getGameState = GAME_STATE.BYE Or getGame.getGameState = GAME_STATE.NO_GAME)
    End Function

    Public Enum ITEM_SOURCE
        NONE
        CLIPBOARD
        SCHEDULE_INTERFACE
    End Enum
End Class
