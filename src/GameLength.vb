Imports AppController

''' <summary>
''' A wizard step that edits a Division's game length and per-stage placement constraints. The
''' caller must call setFormResult and setDivision before showing it, because both button handlers
''' use the objects they store. The outcome is reported only through the ivResult field of the
''' object passed to setFormResult.
''' </summary>
Public Class GameLength
    Inherits System.Windows.Forms.Form

    Private ivDivision As Division
    Private ivStartTime As Date = Now
    Private ivMessageCnt As Integer = 1
    Private ivScrollingTip As Boolean = False
    Private ivFormResult As FormResult

    Public Sub setFormResult(ByVal pResult As FormResult)
        ivFormResult = pResult
        ' Starts at NONE, so closing the form by any path other than the two buttons leaves the
        ' result as NONE.
        ivFormResult.ivResult = FormResult.FormResultType.NONE
    End Sub

    Public Sub setDivision(ByVal pDivision As Division)
        ivDivision = pDivision

        'if the the tournament configuration grid has not bracket assigned, then the winners group box will not display.
        If ivDivision.hasBracket() = False Then
            WinnerGroupBox.Visible = False
        Else
            WinnerGroupBox.Visible = True
        End If

        'if the double loser elimination is not used or no bracket assigned, then the loser group box will be invisible
        If ivDivision.hasBracket() = False OrElse ivDivision.getBracket().getNumberOfLevels() = 1 Then
            ConsolationGroupBox.Visible = False
        Else
            ConsolationGroupBox.Visible = True
        End If

        If ivDivision.hasPools() Then : PoolGroupBox.Visible = True : Else : PoolGroupBox.Visible = False

        End If

        ' The visibility is settled before the values are loaded, because loading sets the combo
        ' selections.
        Me.initializeFormValues()

    End Sub

    Private Sub initializeFormValues()
        Dim lvConstraints As PlacementConstraints
        Dim lvMaxPerDayIndex As Short
        Dim lvTime As Date
        lvConstraints = ivDivision.getPlacementConstraints()
        ' Each list holds the values 1 to 25, so a value v sits at index v - 1. For example, a
        ' stored maximum of 3 selects index 2, and Next saves index 2 + 1 = 3. A stored 0 gives
        ' index -1, which leaves no selection, and Next then saves 0.
        For lvMaxPerDayIndex = 1 To 25
            PoolMaxPerDay.Items.Add(lvMaxPerDayIndex)
            WinnersMaxPerDay.Items.Add(lvMaxPerDayIndex)
            LosersMaxPerDay.Items.Add(lvMaxPerDayIndex)
        Next lvMaxPerDayIndex

        ' The TimeSpan's ticks become a time on the first day so that Format can print it as
        ' "HH:mm". For example, 1 hour 30 minutes shows as "01:30". Only spans under 24 hours show
        ' as entered.
        lvTime = New Date(ivDivision.getGameLength().Ticks)
        Me.GameLengthEdBox.defaultText = Format(lvTime, "HH:mm")

        ' Setting SelectedIndex raises SelectedIndexChanged, which shows or hides the matching
        ' minimum-time box.
        PoolMaxPerDay.SelectedIndex = lvConstraints.getPoolPlayMaxGamesPerDay() - 1
        WinnersMaxPerDay.SelectedIndex = lvConstraints.getWinBracketMaxGamesPerDay() - 1
        LosersMaxPerDay.SelectedIndex = lvConstraints.getLossBracketMaxGamesPerDay() - 1

        lvTime = New Date(lvConstraints.getPoolPlayMinTimeBetween().Ticks)
        Me.PoolMinTimeEdBox.defaultText = Format(lvTime, "HH:mm")

        lvTime = New Date(lvConstraints.getWinBracketMinTimeBetween().Ticks)
        Me.WinMinTimeEdBox.defaultText = Format(lvTime, "HH:mm")

        lvTime = New Date(lvConstraints.getLossBracketMinTimeBetween().Ticks)
        Me.ConMinTimeEdBox.defaultText = Format(lvTime, "HH:mm")

    End Sub

    Private Sub BackButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackButton.Click
        ivFormResult.ivResult = FormResult.FormResultType.CANCELLED
        Me.Close()
    End Sub

    Private Sub NextButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NextButton.Click
        Dim lvConstraints As PlacementConstraints

        ' A fresh constraints object is filled from the controls. It is kept only if it differs
        ' from the division's current one.
        lvConstraints = New PlacementConstraints(ivDivision)

        ' Only the game length is checked. Zero rest times are accepted.
        If Me.GameLengthEdBox.FormattedText = "00:00" Then

            MsgBox("You must enter your game length before continuing.")

        Else

            AppController.mousePointerToHourGlass()
            lvConstraints.setPoolPlayMaxGamesPerDay(CShort(PoolMaxPerDay.SelectedIndex + 1))
            ' The masked text is read as "hh:mm": characters 0-1 are hours and 3-4 are minutes.
            ' For example, "01:45" becomes 1 hour 45 minutes. The value is read even while the box
            ' is hidden.
            lvConstraints.setPoolPlayMinTimeBetween(New TimeSpan(CInt(Me.PoolMinTimeEdBox.FormattedText.Substring(0, 2)), CInt(Me.PoolMinTimeEdBox.FormattedText.Substring(3, 2)), 0))

            lvConstraints.setWinBracketMaxGamesPerDay(CShort(WinnersMaxPerDay.SelectedIndex + 1))
            lvConstraints.setWinBracketMinTimeBetween(New TimeSpan(CInt(Me.WinMinTimeEdBox.FormattedText.Substring(0, 2)), CInt(Me.WinMinTimeEdBox.FormattedText.Substring(3, 2)), 0))

            lvConstraints.setLossBracketMaxGamesPerDay(CShort(LosersMaxPerDay.SelectedIndex + 1))
            lvConstraints.setLossBracketMinTimeBetween(New TimeSpan(CInt(Me.ConMinTimeEdBox.FormattedText.Substring(0, 2)), CInt(Me.ConMinTimeEdBox.FormattedText.Substring(3, 2)), 0))

            Dim lvGameLength As New TimeSpan(CInt(Me.GameLengthEdBox.FormattedText.Substring(0, 2)), CInt(Me.GameLengthEdBox.FormattedText.Substring(3, 2)), 0)

            'SET DIRTY TO YES IF ANY VALUES HAVE BEEN CHANGED
            If ivDivision.getGameLength().CompareTo(CObj(lvGameLength)) <> 0 Or lvConstraints.isDifferent(ivDivision.getPlacementConstraints()) Then

                ivDivision.setDirty(True)
                ivDivision.setGameLength(lvGameLength)
                ivDivision.setPlacementConstraints(lvConstraints)

            End If

            ' The result is ACCEPTED even when nothing changed.
            ivFormResult.ivResult = FormResult.FormResultType.ACCEPTED

            Me.Close()

        End If

    End Sub

    Private Sub LosersMaxPerDay_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LosersMaxPerDay.SelectedIndexChanged
        ' Index 0 means one game per day, so the rest time between games has no effect and is
        ' hidden.
        If LosersMaxPerDay.SelectedIndex > 0 Then
            Me.ConMinTimeEdBox.Visible = True
            Me.Label4.Visible = True
        Else
            Me.ConMinTimeEdBox.Visible = False
            Me.Label4.Visible = False
        End If
    End Sub

    Private Sub WinnersMaxPerDay_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WinnersMaxPerDay.SelectedIndexChanged
        If WinnersMaxPerDay.SelectedIndex > 0 Then
            Me.WinMinTimeEdBox.Visible = True
            Me.Label2.Visible = True
        Else
            Me.WinMinTimeEdBox.Visible = False
            Me.Label2.Visible = False
        End If
    End Sub

    Private Sub PoolMaxPerDay_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PoolMaxPerDay.SelectedIndexChanged
        If PoolMaxPerDay.SelectedIndex > 0 Then
            PoolMinTimeEdBox.Visible = True
            Label7.Visible = True
        Else
            PoolMinTimeEdBox.Visible = False
            Label7.Visible = False
        End If
    End Sub

    Private Sub GameLength_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Returns the pointer to normal once the form has loaded.
        AppController.mousePointerToNormal()
    End Sub

End Class
