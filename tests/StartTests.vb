Public Class StartTests
    <Fact>
    Public Sub StartShowsTheIntroWithTheTrialDaysLeft()
        Dim lApp As ApplicationController = startProgram()
        Dim lIntro As Intro = lApp.getMom().MdiChildren.OfType(Of Intro)().Single()
        Assert.Contains("30 days left on your free trial", lIntro.TrialMessage.Text)
    End Sub
End Class
