''' <summary>
''' Holds a dialog's outcome in a public field that stays NONE until a form sets CANCELLED or
''' ACCEPTED.
''' </summary>
Public Class FormResult

    Public ivResult As FormResultType = FormResultType.NONE

    Public Enum FormResultType
        NONE
        CANCELLED
        ACCEPTED
    End Enum

End Class
