
''' <summary>
''' Points at one side of a bracket node. isTopOfNode picks which side. isTopOfBracket is stored
''' alongside it but is not read anywhere in this class.
''' </summary>
Public Class PoolToBracketPositionIndicator
    Dim ivTopNode As Boolean
    Dim ivTopBracket As Boolean
    Dim ivNode As BracketNode

    Public Property BracketNode() As BracketNode
        Get
            Return ivNode
        End Get
        Set(ByVal Value As BracketNode)
            ivNode = Value
        End Set
    End Property

    Public Property isTopOfNode() As Boolean
        Get
            Return ivTopNode
        End Get
        Set(ByVal Value As Boolean)
            ivTopNode = Value
        End Set
    End Property

    Public Property isTopOfBracket() As Boolean
        Get
            Return ivTopBracket
        End Get
        Set(ByVal Value As Boolean)
            ivTopBracket = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads the seed from the referenced node on each call rather than storing it. It takes
    ''' the top seed number when isTopOfNode is True and the bottom one otherwise. BracketNode
    ''' must be set first, or the getter throws a NullReferenceException.
    ''' </summary>
    Public ReadOnly Property seed() As Short
        Get
            If ivTopNode Then
                Return ivNode.getTopSeedNum
            Else
                Return ivNode.getBottomSeedNum
            End If
        End Get
    End Property
End Class
