''' <summary>
''' Start screen that, on load, fills the registration label and the trial panel from the
''' registrar's state, then passes the Create New and Open Existing choices to AppController. The
''' status checks run in a fixed order: full registration, then lease, then tamper, then the trial
''' default. The first check that matches sets the labels and returns. The link opens the tutorial
''' help file.
''' </summary>
Public Class Intro

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#Region "EventHandlers"

    Private Sub NewButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewButton.Click
        AppController.startNewTournament()
    End Sub

    ''' <summary>
    ''' If opening a tournament does not succeed, control falls back to
    ''' AppController.startApplication.
    ''' </summary>
    Private Sub OpenButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenButton.Click
        If Not AppController.openTournament Then
            AppController.startApplication()
        End If
    End Sub

#End Region

    '----------------------------
    '   P R O C E D U R E S
    '
    '----------------------------

#Region "Custom Methods"
    Private Sub Intro_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        displayRegStatus()
    End Sub

    ''' <summary>
    ''' A copy that is both registered and leased shows as registered. The trial branch at the end
    ''' is reached only when none of the earlier checks match.
    ''' </summary>
    Public Sub displayRegStatus()
        If AppController.getRegistrar.isFullyRegistered Then
            Me.RegisteredLabel.Text = "Registered Version, 1.70"
            Me.TrialMessage.Text = ""
            Me.Panel1.Visible = False
            Return
        End If

        If AppController.getRegistrar.isLeased Then
            ' TrialMessage is left unchanged here, but hiding Panel1 keeps it out of view.
            Me.RegisteredLabel.Text = "Leased Version, 1.70: " & _
                                        "You have " & AppController.getRegistrar.getLeaseDaysLeft("") & _
                                        " days left on your lease."
            Me.Panel1.Visible = False
            Return
        End If

        If AppController.getRegistrar.isTampered Then
            ' When doLockdownMessage returns True, the whole check is re-run from the top. When it
            ' returns False, the same trial text as an unregistered copy is shown.
            If Not AppController.getRegistrar.doLockdownMessage Then
                Me.RegisteredLabel.Text = "Unregistered Version, 1.70"
                Me.TrialMessage.Text = "Thank you for choosing SolleTra. You have " & _
                                      AppController.getRegistrar.getTrialDaysRemaining & _
                                      " days left on your free trial."
                Me.Panel1.Visible = True
            Else
                displayRegStatus()
            End If
            Return
        End If

        ' Otherwise, the file is new or in trial mode.
        Me.RegisteredLabel.Text = "Unregistered Version, 1.70"
        Me.TrialMessage.Text = "Thank you for choosing SolleTra. You have " & _
                                AppController.getRegistrar.getTrialDaysRemaining & _
                                " days left on your free trial."
        Me.Panel1.Visible = True

    End Sub
#End Region

#Region " Event Handlers "

    Private Sub LinkLabel1_LinkClicked_1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        LauchCHMFile("TournamentTutorial.chm")
    End Sub

#End Region

End Class
