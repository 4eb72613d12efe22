''' <summary>
''' Wizard screen showing the phase list with Time Allocation highlighted. The caller hands in a
''' FormResult through setFormResult, which resets it to NONE. Back stores CANCELLED and Next stores
''' ACCEPTED in that object, and then the form closes. Both handlers need setFormResult to have been
''' called first.
''' </summary>
Public Class Phase2Intro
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
        ivFormResult.ivResult = FormResult.FormResultType.NONE
    End Sub

    Private Sub BackButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackButton.Click
        ' BackButton is also the CancelButton, so Escape records CANCELLED the same way.
        ivFormResult.ivResult = FormResult.FormResultType.CANCELLED
        Me.Close()
    End Sub

    Private Sub NextButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NextButton.Click
        ' NextButton is the AcceptButton, so Enter records ACCEPTED the same way.
        ivFormResult.ivResult = FormResult.FormResultType.ACCEPTED
        Me.Close()
    End Sub

    Private Sub Phase2Intro_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        [Global].AppController.mousePointerToNormal()
    End Sub
End Class
