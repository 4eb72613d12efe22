''' <summary>
''' Second screen of the wizard, showing the phase list with Game Placement highlighted. It writes
''' the user's back-or-next choice into the FormResult passed to setFormResult and then closes.
''' setFormResult must run before a button is clicked, because the handlers write through
''' ivFormResult.
''' </summary>
Public Class Phase3Intro
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private ivFormResult As FormResult
    Public Sub setFormResult(ByVal pResult As FormResult)
        ivFormResult = pResult
        ' Starts from NONE, so a stale result from an earlier use is cleared.
        ivFormResult.ivResult = FormResult.FormResultType.NONE
    End Sub

    Private Sub BackButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackButton.Click
        ' Pressing Escape also comes here, since BackButton is the form's CancelButton.
        ivFormResult.ivResult = FormResult.FormResultType.CANCELLED
        Me.Close()
    End Sub

    Private Sub NextButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NextButton.Click
        ' Pressing Enter also comes here, through AcceptButton.
        ivFormResult.ivResult = FormResult.FormResultType.ACCEPTED
        Me.Close()
    End Sub

    Private Sub Phase3Intro_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        [Global].AppController.mousePointerToNormal()
    End Sub
End Class
