Public Class BigTimeChoice
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Must be set through setDivision before the form is shown, because the Load handler reads its
    ''' time assignment type straight away.
    ''' </summary>
    Private ivDivision As Division
    ''' <summary>
    ''' Shared with the caller, which reads ivResult after the form closes. Next sets ACCEPTED and
    ''' Back sets CANCELLED, and the form has no control box.
    ''' </summary>
    Private ivFormResult As FormResult
    ''' <summary>
    ''' Call this before showing the form; it resets the result to NONE so a value left over from
    ''' earlier use is not read as a choice.
    ''' </summary>
    Public Sub setFormResult(ByVal pResult As FormResult)
        ivFormResult = pResult
        ivFormResult.ivResult = FormResult.FormResultType.NONE
    End Sub

    ''' <summary>
    ''' Saves the selected mode on the division. A Cancel in either warning leaves isOK False, so
    ''' the type and the openings stay as they were and the form stays open.
    ''' </summary>
    Private Sub NextButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NextButton.Click
        Dim isOK As Boolean = True
        Dim lResult As Microsoft.VisualBasic.MsgBoxResult
        If AdvancedRB.Checked Then
            If ivDivision.getTimeAssignmentType = Division.BracketTimeType.AUTO_TIME Then
                If hasTimeAssigned() Then
                    lResult = MsgBox("You have previously assigned field openings for this division " & _
                        "under the 'Auto' setting. These openings do not contain enough" & _
                        "information to be automatically converted to 'Advanced'." & _
                        "So they be erased for you.", MsgBoxStyle.OkCancel)
                    If lResult = MsgBoxResult.Ok Then
                        ' Leaving Auto for Round By Round deletes every field opening of this
                        ' division across all fields before the new type is stored.
                        ivTournament.getFieldCollection().removeAllFieldTimeByDivision(ivDivision)
                        ivDivision.setDirty(True)
                    Else
                        isOK = False
                    End If
                End If
            End If
            If isOK Then
                ' The division is marked dirty only when the type really changes, so re-choosing
                ' the current mode does not flag it.
                If Division.BracketTimeType.ADVANCED_TIME <> ivDivision.getTimeAssignmentType Then
                    ivDivision.setDirty(True)
                End If
                ivDivision.setTimeAssignmentType(Division.BracketTimeType.ADVANCED_TIME)
            End If
        ElseIf NoneRB.Checked Then
            ' Switching to None leaves existing openings and round assignments untouched.
            If Division.BracketTimeType.NO_TIME <> ivDivision.getTimeAssignmentType Then
                ivDivision.setDirty(True)
            End If
            ivDivision.setTimeAssignmentType(Division.BracketTimeType.NO_TIME)
        ElseIf AutoRB.Checked Then
            If ivDivision.getTimeAssignmentType = Division.BracketTimeType.ADVANCED_TIME Then
                If hasTimeAssigned() Then
                    lResult = MsgBox("You have previously assigned field openings for this division under the 'Advanced' setting." & _
                        ControlChars.CrLf & "These field openings will be automatically crossed over for you.", MsgBoxStyle.OkCancel)
                    If lResult = MsgBoxResult.Ok Then
                        'clear out the assignments
                        AutoPlacementFunctions.clearRoundAssignments(ivDivision)
                        ivDivision.setDirty(True)
                    Else
                        isOK = False
                    End If
                End If
            End If
            If isOK Then
                If Division.BracketTimeType.AUTO_TIME <> ivDivision.getTimeAssignmentType Then
                    ivDivision.setDirty(True)
                End If
                ivDivision.setTimeAssignmentType(Division.BracketTimeType.AUTO_TIME)

            End If

        End If
        ' If no button is checked, none of the branches above runs, yet the result is still
        ' ACCEPTED.
        If isOK Then
            ' The pointer stays an hourglass after Close; nothing in this form resets it.
            AppController.mousePointerToHourGlass()
            ivFormResult.ivResult = FormResult.FormResultType.ACCEPTED
            Close()
        End If
    End Sub
    ''' <summary>
    ''' Adds this division's openings over every field and returns True for any total above zero.
    ''' For example, counts of 0, 2 and 0 give 2, so the result is True.
    ''' </summary>
    Private Function hasTimeAssigned() As Boolean
        Dim lField As Field
        Dim lCount As Short = 0
        For Each lField In ivTournament.getFieldCollection
            lCount = CShort(lCount + lField.getFieldOpenings.getByDivision(ivDivision).Count)
        Next
        Return (lCount > 0)
    End Function
    Private Sub BackButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackButton.Click
        ivFormResult.ivResult = FormResult.FormResultType.CANCELLED
        Close()
    End Sub

    Public Sub setDivision(ByVal pDiv As Division)
        ivDivision = pDiv
    End Sub

    ''' <summary>
    ''' Checks the button that matches the stored type; any other type leaves all three unchecked.
    ''' </summary>
    Private Sub BigTimeChoice_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        If ivDivision.getTimeAssignmentType = Division.BracketTimeType.ADVANCED_TIME Then
            AdvancedRB.Checked = True
        ElseIf ivDivision.getTimeAssignmentType = Division.BracketTimeType.NO_TIME Then
            NoneRB.Checked = True
        ElseIf ivDivision.getTimeAssignmentType = Division.BracketTimeType.AUTO_TIME Then
            AutoRB.Checked = True
        End If
        AppController.mousePointerToNormal()
    End Sub

End Class
