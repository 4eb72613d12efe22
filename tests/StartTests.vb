''' <summary>
''' Tests start the program in two ways. One runs the built assembly as a separate mono process,
''' with HOME set to a temporary folder, and expects it to still be running after ten seconds. The
''' others start it in process through startProgram and drive its forms directly. They read the
''' intro's trial message and take New through scripted dialogs to the division manager. They also
''' check that Exit with changes asks first, keeps the program and tournament on Cancel, and on No
''' disposes the main form and clears the tournament.
''' </summary>
Public Class StartTests
    ''' <summary>Tournament.exe run with an argument of two characters starts and stays up.</summary>
    <Fact>
    Public Sub StartsWithAShortArgument()
        Dim lStart As New ProcessStartInfo("mono", """" & GetType(ApplicationController).Assembly.Location & """ -v") With {.UseShellExecute = False}
        lStart.EnvironmentVariables("HOME") = IO.Path.GetDirectoryName(tempFile("x"))
        Using lProgram As Process = Process.Start(lStart)
            ' WaitForExit returns False only if the process is still running when the ten seconds
            ' run out, so an early exit or crash fails the test.
            Assert.False(lProgram.WaitForExit(10000))
            lProgram.Kill()
        End Using
    End Sub

    <Fact>
    Public Sub StartShowsTheIntroWithTheTrialDaysLeft()
        Dim lApp As ApplicationController = startProgram()
        Dim lIntro As Intro = lApp.getMom().MdiChildren.OfType(Of Intro)().Single()
        Assert.Contains("30 days left on your free trial", lIntro.TrialMessage.Text)
    End Sub

    <Fact>
    Public Sub NewGoesThroughNameAndPlayAreasToTheDivisionManager()
        Dim lApp As ApplicationController = startProgram()
        ' The scripted actions answer the dialogs in the order they appear: the first names the
        ' tournament, and the second presses Next on the page after it.
        Using New DialogScript(
            Sub(f)
                CType(f, TournSetup).TournNameTextBox.Text = "Spring Cup"
                CType(f, TournSetup).NextButton.PerformClick()
            End Sub,
            DialogScript.click("NextButton"))
            lApp.getMom().MdiChildren.OfType(Of Intro)().Single().NewButton.PerformClick()
        End Using
        Assert.Equal("Spring Cup", [Global].ivTournament.getName())
        Assert.True([Global].ivTournament.getFieldCollection().Count >= 1)
        Assert.Single(lApp.getMom().MdiChildren.OfType(Of DivisionManager)())
    End Sub

    <Fact>
    Public Sub ExitWithUnsavedChangesAsksAndCancelKeepsTheProgramOpen()
        Dim lApp As ApplicationController = startProgram()
        [Global].ivTournament = New Tournament()
        [Global].ivTournament.setFieldCollection(New FieldCollection)
        lApp.switchToMode(APPLICATION_MODE.DIVISION_MANAGER)
        Dim lScript As New DialogScript(DialogScript.answer(DialogResult.Cancel))
        Using lScript
            lApp.getMom().menuItem_Exit.PerformClick()
        End Using
        Assert.StartsWith("MessageBoxForm", lScript.Shown.Single())
        Assert.Contains("Cancel", lScript.Shown.Single())
        Assert.False(lApp.getMom().IsDisposed)
        Assert.NotNull([Global].ivTournament)
        Using New DialogScript(DialogScript.answer(DialogResult.No))
            lApp.getMom().menuItem_Exit.PerformClick()
        End Using
        Assert.True(lApp.getMom().IsDisposed)
        Assert.Null([Global].ivTournament)
    End Sub
End Class
