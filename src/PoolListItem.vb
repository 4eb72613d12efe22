''' <summary>
''' A list-view row that carries a game and a round number alongside its display text. The round
''' stays 0 until setRound is called.
''' </summary>
Public Class PoolListItem
    Inherits System.Windows.Forms.ListViewItem

    Private ivGame As Game
    Private ivRound As Short

    Public Sub New(ByVal pString As String)
        MyBase.New()
        Me.Text = pString

    End Sub

    Public Sub setGame(ByVal pGame As Game)
        ivGame = pGame

    End Sub

    Public Function getGame() As Game
        Return ivGame

    End Function

    Public Sub setRound(ByVal pRound As Short)
        ivRound = pRound

    End Sub

    Public Function getRound() As Short
        Return ivRound

    End Function

End Class
