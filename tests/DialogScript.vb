''' <summary>
''' Answers the modal dialogs that the program opens, in order: each new modal form (a wizard page,
''' a file dialog's owner form or a message box) is handed to the next queued step.
''' </summary>
Public Class DialogScript
    Implements IDisposable

    Private ivSteps As New Queue(Of Action(Of Form))
    Private ivSeen As New HashSet(Of Form)
    Private WithEvents ivTimer As New Timer With {.Interval = 30}
    Public Shown As New List(Of String)

    Public Sub New(ByVal ParamArray pSteps() As Action(Of Form))
        For Each lStep In pSteps
            ivSteps.Enqueue(lStep)
        Next
        ' Forms already open are not new: a script made inside a step leaves that step's form alone.
        For Each lForm As Form In Application.OpenForms
            ivSeen.Add(lForm)
        Next
        ivTimer.Start()
    End Sub

    ''' <summary>A step that closes a message box with the given answer.</summary>
    Public Shared Function answer(ByVal pResult As DialogResult) As Action(Of Form)
        Return Sub(f) f.DialogResult = pResult
    End Function

    ''' <summary>A step that clicks the named button of the form.</summary>
    Public Shared Function click(ByVal pButton As String) As Action(Of Form)
        Return Sub(f) CType(f.Controls.Find(pButton, True)(0), Button).PerformClick()
    End Function

    Public ReadOnly Property Pending() As Integer
        Get
            Return ivSteps.Count
        End Get
    End Property

    Private Sub tick(ByVal sender As Object, ByVal e As EventArgs) Handles ivTimer.Tick
        For Each lForm As Form In Application.OpenForms
            If lForm.Modal AndAlso lForm.Visible AndAlso Not ivSeen.Contains(lForm) Then
                ivSeen.Add(lForm)
                Shown.Add(lForm.GetType().Name & ": " & textOf(lForm))
                If ivSteps.Count = 0 Then
                    lForm.DialogResult = DialogResult.Cancel
                Else
                    ivSteps.Dequeue()(lForm)
                End If
                Return
            End If
        Next
    End Sub

    Private Shared Function textOf(ByVal pForm As Form) As String
        Dim lText As String = pForm.Text
        For Each lControl As Control In pForm.Controls
            lText &= " | " & lControl.Text
        Next
        Return lText
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ivTimer.Stop()
    End Sub
End Class
