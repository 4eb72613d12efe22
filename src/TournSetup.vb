Public Class TournSetup

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Both button handlers write through this field, so setFormResult must run before either
    ''' button is clicked.
    ''' </summary>
    Private ivFormResult As FormResult

    Public Sub setFormResult(ByVal pResult As FormResult)
        ivFormResult = pResult
        ' Reset to NONE so that a result left from earlier use does not survive if neither button
        ' is pressed.
        ivFormResult.ivResult = FormResult.FormResultType.NONE
    End Sub

    Private Sub NextButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NextButton.Click
        ' The name is saved exactly as typed, with no trimming and no check for an empty value.
        ivTournament.setName(TournNameTextBox.Text)
        ivFormResult.ivResult = FormResult.FormResultType.ACCEPTED
        Me.Close()
    End Sub

    Private Sub BackButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackButton.Click
        ivFormResult.ivResult = FormResult.FormResultType.CANCELLED
        Me.Close()
    End Sub

    Private Sub TournSetup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Filled on load, so Cancel leaves the stored name untouched while Next overwrites it.
        TournNameTextBox.Text = ivTournament.getName()
    End Sub
End Class
