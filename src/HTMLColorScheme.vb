''' <summary>
''' Supplies heading colors for HTML output according to a chosen scheme. FOR_UPLOAD returns names
''' that a style sheet resolves, and BLUE returns literal colors. Each getter switches on the stored
''' scheme number, so the enum's numeric values must stay aligned with the Case labels.
''' </summary>
Public Class HTMLColorScheme
    ''' <summary>
    ''' Stored as a Short taken from the enum, so Cases 0 to 4 correspond to FOR_UPLOAD through
    ''' GREEN.
    ''' </summary>
    Private ivScheme As Short

    ''' <summary>
    ''' These public fields are for callers to set; none of the getters below read them.
    ''' </summary>
    Public H1_BACKGROUND As String
    Public H1_FONT As String
    Public H2_BACKGROUND As String
    Public H2_FONT As String
    Public EMPTY_TABLECELL_BACKGROUND As String
    Public GAME_BACKGROUND As String
    Public GAME_FONT As String
    Public BODY_BACKGROUND As String
    Public BODY_FONT As String

    Public Enum COLOR_SCHEME
        FOR_UPLOAD = 0     'this all uses style sheet
        BLUE = 1
        RED = 2
        YELLOW = 3
        GREEN = 4
    End Enum

    Public Sub New(ByVal pScheme As COLOR_SCHEME)
        ivScheme = CShort(pScheme)

    End Sub

    Public Function getPoolHeadBG() As String
        Dim bg As String
        ' Example: New(COLOR_SCHEME.BLUE) stores 1, so this returns the navy hex code, while
        ' FOR_UPLOAD stores 0 and returns the POOL_HEAD_BG name.
        Select Case ivScheme
            Case 0
                bg = "POOL_HEAD_BG"
            Case 1
                bg = "#000066"  'navy
            Case 2

            Case 3

            Case 4

        End Select

        Return bg
    End Function

    Public Function getPoolHeadFG() As String
        Dim fg As String
        Select Case ivScheme
            Case 0
                fg = "POOL_HEAD_FG"
            Case 1
                fg = "WHITE"
            Case 2

            Case 3

            Case 4

        End Select

        Return fg
    End Function

    Public Function getWinBracketHeadBG() As String
        Dim bg As String
        Select Case ivScheme
            Case 0
                bg = "WIN_HEAD_BG"
            Case 1
                bg = "#000066"  'navy
            Case 2

            Case 3

            Case 4

        End Select

        Return bg
    End Function

    Public Function getWinBracketHeadFG() As String
        Dim fg As String
        Select Case ivScheme
            Case 0
                fg = "WIN_HEAD_FG"
            Case 1
                fg = "WHITE"
            Case 2

            Case 3

            Case 4

        End Select

        Return fg
    End Function

    Public Function getConsBracketHeadBG() As String
        Dim bg As String
        Select Case ivScheme
            Case 0
                bg = "CONS_HEAD_BG"
            Case 1
                ' Under BLUE, consolation headings use maroon where pool and winners headings use
                ' navy; every BLUE foreground is white.
                bg = "#660000"  'maroon
            Case 2

            Case 3

            Case 4

        End Select

        Return bg
    End Function

    Public Function getConsBracketHeadFG() As String
        Dim fg As String
        Select Case ivScheme
            Case 0
                fg = "CONS_HEAD_FG"
            Case 1
                fg = "WHITE"
            Case 2

            Case 3

            Case 4

        End Select

        Return fg
    End Function

End Class
