Option Strict Off
Option Explicit On
''' <summary>
''' A form that lists the divisions of [Global].ivTournament and keeps the list in step with it.
''' Every action that can add, change or remove divisions is followed by updateListbox, so the list
''' rows and ivDivisionMap are rebuilt together. When a close is flagged as a mode shift,
''' DivisionManager_Closing cancels it if there are no divisions or any division is still dirty.
''' </summary>
Public Class DivisionManager
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    Private Sub NewButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewButton.Click
        [Global].ivTournament.setDirty(True)
        ' The form is disabled and hidden until startWizard returns with the newly created
        ' division, and is then shown again and its list rebuilt.
        Me.Enabled = False
        Me.Visible = False
        [Global].AppController.startWizard([Global].ivTournament.createDivision())
        Me.Visible = True
        Me.Enabled = True
        Me.updateListbox()
    End Sub

    ''' <summary>
    ''' Rebuilds DivisionList and ivDivisionMap from one pass over getDivisions(), so list row i
    ''' always holds the division at collection item i+1, because Collection is 1-based. For
    ''' example, with three divisions and the second row selected, index 1 maps to
    ''' ivDivisionMap.Item(2). A dirty division gets image 1 from CheckMarkImageList and a clean one
    ''' gets image 0.
    ''' </summary>
    Private Sub updateListbox()
        Dim lDivision As Division
        Dim lIconIndex As Int16
        Dim lItem As System.Windows.Forms.ListViewItem

        Me.DivisionList.Items.Clear()
        ' The map is replaced rather than emptied, so a removed division can never leave a stale
        ' entry that shifts the row-to-item mapping.
        ivDivisionMap = New Microsoft.VisualBasic.Collection
        Me.DivisionList.Alignment = System.Windows.Forms.ListViewAlignment.Left
        For Each lDivision In [Global].ivTournament.getDivisions()
            If lDivision.isDirty Then
                lIconIndex = 1
            Else
                lIconIndex = 0
            End If
            lItem = New System.Windows.Forms.ListViewItem("", lIconIndex)
            lItem.SubItems.Add(lDivision.Name)
            Me.DivisionList.Items.Add(lItem)
            ivDivisionMap.Add(lDivision)
        Next
        ' With zero divisions, the buttons that need a selected division or that move on are
        ' disabled. Create, Import, the name button and the field settings button stay usable.
        If [Global].ivTournament.getDivisions().Count() = 0 Then
            Me.DoneButton.Enabled = False
            Me.EditButton.Enabled = False
            Me.BracketViewButton.Enabled = False
            Me.RemoveButton.Enabled = False
        Else
            Me.DoneButton.Enabled = True
            Me.EditButton.Enabled = True
            Me.BracketViewButton.Enabled = True
            Me.RemoveButton.Enabled = True
        End If
    End Sub

    Private Sub RemoveButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveButton.Click
        Dim lIndex As Short
        Dim lDivision As Division
        Dim lMessage As String

        ' DivisionList has MultiSelect off, so only the first selected index matters. When nothing
        ' is selected, the click does nothing.
        If Me.DivisionList.SelectedIndices().Count() > 0 Then
            lIndex = Me.DivisionList.SelectedIndices().Item(0)
            ' The +1 converts the 0-based ListView index to the 1-based Collection index.
            lDivision = ivDivisionMap.Item(lIndex + 1)
            lMessage = "Are your sure that you would like to delete " + lDivision.Name
            If MsgBox(lMessage, MsgBoxStyle.YesNo, "Delete Confirmation") = MsgBoxResult.Yes Then
                [Global].ivTournament.removeDivision(lDivision)
                ' Rebuilding here is what keeps the map aligned with the rows after a removal.
                Me.updateListbox()
            End If
        End If
    End Sub

    Private Sub SettingsButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SettingsButton.Click
        Dim lResult As New FormResult
        Dim lSetPitches As FieldSetup

        [Global].ivTournament.setDirty(True)
        lSetPitches = New FieldSetup
        lSetPitches.setFormResult(lResult)
        Me.Enabled = False
        lSetPitches.ShowDialog(Me)
        Me.Enabled = True
        ' The caption is rebuilt from the field type after the modal dialog closes. For example,
        ' the type "Field" gives "Available Fields...", which matches the designer default.
        SettingsButton.Text = "Available " & [Global].ivTournament.getFieldCollection().getFieldType() & "s..."
    End Sub

    Private Sub DivisionManager_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SettingsButton.Text = "Available " & [Global].ivTournament.getFieldCollection().getFieldType() & "s..."
        ' A name that is empty or only whitespace shows a placeholder. TournNameButton_Click
        ' repeats this test, so the two must stay in step.
        If Trim([Global].ivTournament.getName()) = "" Then
            TournNameLabel.Text = "[no tournament name]"
        Else
            TournNameLabel.Text = [Global].ivTournament.getName()
        End If
        updateListbox()

    End Sub

    Private Sub EditButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditButton.Click
        Dim lDivision As Division
        Dim lIndex As Int16

        If Me.DivisionList.SelectedIndices().Count() > 0 Then
            lIndex = Me.DivisionList.SelectedIndices().Item(0)
            lDivision = ivDivisionMap.Item(lIndex + 1)
            Me.Visible = False
            [Global].AppController.startWizard(lDivision)
            Me.Visible = True
            Me.updateListbox()
        End If
    End Sub

    Private Sub TournNameButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TournNameButton.Click
        Dim setTournName As TournSetup
        Dim lResult As New FormResult

        [Global].ivTournament.setDirty(True)
        setTournName = New TournSetup
        setTournName.setFormResult(lResult)
        setTournName.ShowDialog(Me)

        If Trim([Global].ivTournament.getName()) = "" Then
            TournNameLabel.Text = "[no tournament name]"
        Else
            TournNameLabel.Text = [Global].ivTournament.getName()
        End If

    End Sub

    Private Sub DoneButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DoneButton.Click
        [Global].ivTournament.setDirty(True)
        ' DoneButton_Click does not check for incomplete divisions itself. That check lives in
        ' DivisionManager_Closing and applies only while ivDoingAModeShift is True.
        [Global].AppController.switchToMode(APPLICATION_MODE.TOURNAMENT_CONTROLLER)

    End Sub

    Private Sub ImportButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportButton.Click
        Dim lImportDivision As ImportSeason

        lImportDivision = New ImportSeason

        ' The list is rebuilt whether or not the import dialog added anything.
        lImportDivision.ShowDialog(Me)
        'Update the list since there most likely will be a new division in the grid
        Me.updateListbox()
    End Sub

    ''' <summary>
    ''' Parallel to the rows of DivisionList and filled only by updateListbox.
    ''' </summary>
    Private ivDivisionMap As Collection
    ''' <summary>
    ''' True only between setClosingForModeShift(True) and the end of the next Closing event.
    ''' </summary>
    Private ivDoingAModeShift As Boolean = False


    ''' <summary>
    ''' Must be called before the form is closed for the readiness check to apply.
    ''' DivisionManager_Closing clears the flag whether it cancels or not, so each attempt must set
    ''' it again.
    ''' </summary>
    Public Sub setClosingForModeShift(ByVal pModeShift As Boolean)
        Me.ivDoingAModeShift = pModeShift
    End Sub

    ''' <summary>
    ''' Gathers every dirty division as " -Name" followed by vbCr. For example, A dirty and B clean
    ''' gives the single entry " -A". The close is cancelled only during a mode shift, so an
    ''' ordinary close is never blocked.
    ''' </summary>
    Private Sub DivisionManager_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim lDivision As Division
        Dim lDivisionList As String
        Dim lIsDirty As Boolean
        Dim lMessage As String

        If [Global].ivTournament.getDivisions().Count > 0 Then
            lIsDirty = False
            lDivisionList = ""
            For Each lDivision In [Global].ivTournament.getDivisions()
                If lDivision.isDirty Then
                    lIsDirty = True
                    lDivisionList = lDivisionList & " -" & lDivision.Name & vbCr
                End If
            Next

            'Used to display the entire division message
            If lIsDirty And Me.ivDoingAModeShift Then
                lMessage = "Unable to render your game schedules. The following divisions are not ready:" & vbCr & lDivisionList
                lMessage = lMessage & vbCr & "Please complete their settings by utilizing the 'Edit Division' button."
                MsgBox(lMessage, MsgBoxStyle.Information, "Incomplete Division Settings")
                e.Cancel = True
            End If
        Else
            ' A mode shift with no divisions at all is always refused.
            If Me.ivDoingAModeShift Then
                lMessage = "You must create a division to render first."
                MsgBox(lMessage, MsgBoxStyle.Information, "Unable To Perform Action")
                e.Cancel = True
            End If
        End If
        'Reset the closing mode shift flag
        Me.ivDoingAModeShift = False
    End Sub

    ''' <summary>
    ''' lDisplay starts True and each failed check clears it. When a division has both a bracket and
    ''' pools, both messages can appear before the viewer is skipped.
    ''' </summary>
    Private Sub BracketViewButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BracketViewButton.Click
        Dim lBracketViewer As BracketViewer
        Dim lDivision As Division
        Dim lDisplay As Boolean

        lBracketViewer = New BracketViewer

        lDivision = getCurrentDivision()
        If Not lDivision Is Nothing Then
            lDisplay = True
            If lDivision.hasBracket Then
                If lDivision.getBracket.needsGamesAssigned Then
                    MsgBox("Unable to render bracket: Teams must be assigned in order to display games.")
                    lDisplay = False
                End If
            End If

            If lDivision.hasPools Then
                ' OrElse short-circuits, so hasAssignedTeams is never called on a missing pool
                ' manager.
                If lDivision.getPoolManager Is Nothing OrElse _
                   Not lDivision.getPoolManager.hasAssignedTeams Then
                    MsgBox("Unable to render pools: Teams must be assigned in order to display games.")
                    lDisplay = False
                End If
            End If
            If lDisplay Then
                lBracketViewer.setDivision(lDivision)
                lBracketViewer.ShowDialog()
            End If
        End If
        lBracketViewer.Dispose()
    End Sub

    ''' <summary>
    ''' Returns Nothing when no row is selected, because the function ends without a Return.
    ''' BracketViewButton_Click tests for Nothing before it uses the result.
    ''' </summary>
    Private Function getCurrentDivision() As Division
        Dim lIndex As Int16

        If Me.DivisionList.SelectedIndices.Count > 0 Then
            lIndex = Me.DivisionList.SelectedIndices.Item(0)
            Return ivDivisionMap.Item(lIndex + 1)
        End If
    End Function
End Class
