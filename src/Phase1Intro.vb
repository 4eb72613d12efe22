Partial Public Class Phase1Intro
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared with the caller, which reads ivResult after the form closes; setFormResult must run
    ''' before either button is clicked, since both write through this reference.
    ''' </summary>
    Private ivFormResult As FormResult

    Public Sub setFormResult(ByVal pResult As FormResult)
        ivFormResult = pResult
        ' Starts at NONE so that a close bypassing both buttons reports neither choice.
        ivFormResult.ivResult = FormResult.FormResultType.NONE
    End Sub

    Private Sub BackButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackButton.Click
        ' Escape also reaches this handler, because BackButton is the form's CancelButton.
        ivFormResult.ivResult = FormResult.FormResultType.CANCELLED
        Close()
    End Sub

    Private Sub NextButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NextButton.Click
        ivFormResult.ivResult = FormResult.FormResultType.ACCEPTED
        Close()
    End Sub

    Private Sub Phase1Intro_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AppController.mousePointerToNormal()
    End Sub
End Class
