''' <summary>
''' The main MDI window of the application. Every menu handler hands the real work to AppController.
''' The form itself only keeps menu items enabled or visible, and it works out those states again
''' each time a top-level menu is selected.
''' </summary>
Public Class MotherMDI

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub menuItem_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuItem_Save.Click
        ' The Boolean passed to saveTournament is the only difference between Save and Save As,
        ' which passes True.
        AppController.saveTournament(False)
    End Sub

    Private Sub menuItem_New_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuItem_New.Click
        AppController.startNewTournament()
    End Sub
    Private Sub menuItem_SaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuItem_SaveAs.Click
        AppController.saveTournament(True)
    End Sub


    Private Sub menuItem_Open_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuItem_Open.Click
        ' If the open fails or returns False while no tournament is loaded, the code falls back to
        ' startApplication. If a tournament was already loaded, nothing more is done here.
        If AppController.openTournament = False Then
            If ivApplicationMode = APPLICATION_MODE.NO_TOURNAMENT Then
                AppController.startApplication()
            End If
        End If
    End Sub

    Private Sub MotherMDI_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Closing fires for both the Exit item and the window's close box. If
        ' unloadTournament(True) returns False, the close is cancelled and the window stays open.
        ' Otherwise the main window closes, which ends Application.Run and the program.
        If AppController.unloadTournament(True) = False Then
            e.Cancel = True
        End If
    End Sub

    Private Sub menuItem_File_Select(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuItem_File.Select
        ' Select fires as the File menu opens, so the Enabled states always reflect the current
        ' ivApplicationMode. New, Open and Exit are never touched and stay enabled.
        Select Case ivApplicationMode
            Case APPLICATION_MODE.NO_TOURNAMENT
                menuItem_Save.Enabled = False
                menuItem_SaveAs.Enabled = False
                menuItem_Export.Enabled = False
                menuItem_Print.Enabled = False
                menuItem_HTMLExport.Enabled = False
                menuItem_Publish.Enabled = False
            ' In division-manager mode only Save and Save As are offered. Printing, image export,
            ' HTML export and publishing stay disabled.
            Case APPLICATION_MODE.DIVISION_MANAGER
                menuItem_Save.Enabled = True
                menuItem_SaveAs.Enabled = True
                menuItem_Export.Enabled = False
                menuItem_Print.Enabled = False
                menuItem_HTMLExport.Enabled = False
                menuItem_Publish.Enabled = False
            ' For example, in TOURNAMENT_CONTROLLER mode all six items are enabled.
            Case APPLICATION_MODE.GAME_INTERFACE, APPLICATION_MODE.TOURNAMENT_CONTROLLER
                menuItem_Save.Enabled = True
                menuItem_SaveAs.Enabled = True
                menuItem_Export.Enabled = True
                menuItem_Print.Enabled = True
                menuItem_HTMLExport.Enabled = True
                menuItem_Publish.Enabled = True
        End Select
    End Sub

    Private Sub menuItem_Exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuItem_Exit.Click
        ' The flag is set before Close is called. Close raises MotherMDI_Closing, so the flag is
        ' already true while unloadTournament runs.
        AppController.isExitingTournament = True
        Me.Close()
    End Sub

    Private Sub menuItem_Tournament_Select(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuItem_Tournament.Select
        ' Mode switches are offered only once a tournament exists. In any loaded mode all three
        ' are enabled, including the mode that is already active.
        If ivApplicationMode = APPLICATION_MODE.NO_TOURNAMENT Then
            menuItem_DivisionManager.Enabled = False
            menuItem_GameInterface.Enabled = False
            menuItem_Controller.Enabled = False
        Else
            menuItem_DivisionManager.Enabled = True
            menuItem_GameInterface.Enabled = True
            menuItem_Controller.Enabled = True
        End If
    End Sub

    Private Sub menuItem_DivisionManager_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuItem_DivisionManager.Click
        AppController.switchToMode(APPLICATION_MODE.DIVISION_MANAGER)
    End Sub
    Private Sub menuItem_GameInterface_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuItem_GameInterface.Click
        AppController.switchToMode(APPLICATION_MODE.GAME_INTERFACE)
    End Sub
    Private Sub menuItem_Controller_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuItem_Controller.Click
        AppController.switchToMode(APPLICATION_MODE.TOURNAMENT_CONTROLLER)
    End Sub

    Private Sub menuItem_Reports_Select(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuItem_Reports.Select
        ' This follows the same rule as the Tournament menu: all report viewers are disabled until
        ' a tournament is loaded.
        If ivApplicationMode = APPLICATION_MODE.NO_TOURNAMENT Then
            menuItem_GameReport.Enabled = False
            menuItem_RankingReports.Enabled = False
            menuItem_PlayAreaReport.Enabled = False
        Else
            menuItem_GameReport.Enabled = True
            menuItem_RankingReports.Enabled = True
            menuItem_PlayAreaReport.Enabled = True
        End If
    End Sub

    Private Sub menuItem_Print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuItem_Print.Click
        ' The dialog is constructed before the registration check. It is shown only when
        ' passRegisteredRestriction(True) returns True, and otherwise it is never displayed.
        Dim lvPrintSelection As New PrintSelection
        If AppController.passRegisteredRestriction(True) = True Then
            lvPrintSelection.ShowDialog()
        End If
    End Sub

    Private Sub menuItem_HTMLExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuItem_HTMLExport.Click
        Dim lvHTMLExport As New ExportHTML
        ' This uses the same gate as printing: the HTML export dialog opens only when
        ' passRegisteredRestriction(True) returns True.
        If AppController.passRegisteredRestriction(True) = True Then
            lvHTMLExport.ShowDialog()
        End If
    End Sub

    Private Sub menuItem_Export_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuItem_Export.Click
        Dim lvExportImage As New ExportImage
        ' This uses the same gate again, for the image export dialog.
        If AppController.passRegisteredRestriction(True) = True Then
            lvExportImage.ShowDialog()
        End If
    End Sub

    Private Sub menuItem_GameReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuItem_GameReport.Click
        Dim lvGameReport As GameReportViewer
        lvGameReport = New GameReportViewer
        ' The wait cursor is set on the main window obtained from getMom, not on the report. It
        ' covers makeMDIChild and Show, and Show raises the report form's Load event.
        AppController.getMom.Cursor = Cursors.WaitCursor
        AppController.makeMDIChild(lvGameReport)
        lvGameReport.Show()
        AppController.getMom.Cursor = Cursors.Default
    End Sub

    Private Sub menuItem_RankingReports_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuItem_RankingReports.Click
        Dim lvPoolStandingsReport As RankingReportViewer
        lvPoolStandingsReport = New RankingReportViewer
        AppController.getMom.Cursor = Cursors.WaitCursor
        ' The ranking report follows the same steps as the game report: it is parented into the
        ' MDI container and then shown non-modally.
        AppController.makeMDIChild(lvPoolStandingsReport)
        lvPoolStandingsReport.Show()
        AppController.getMom.Cursor = Cursors.Default
    End Sub

    Private Sub menuItem_PlayAreaReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuItem_PlayAreaReport.Click
        Dim lvSchedulingReport As FieldReportViewer
        lvSchedulingReport = New FieldReportViewer
        AppController.getMom.Cursor = Cursors.WaitCursor
        ' The timeslot report is opened the same way. Each click creates a new viewer instance, so
        ' repeated clicks open several report windows.
        AppController.makeMDIChild(lvSchedulingReport)
        lvSchedulingReport.Show()
        AppController.getMom.Cursor = Cursors.Default
    End Sub

    Private Sub menuItem_RegisterNow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuItem_RegisterNow.Click
        Dim lvRegistration As New RegisterNow
        ' Registration runs as a modal dialog, so the main window is blocked until it closes.
        lvRegistration.ShowDialog()
    End Sub

    Private Sub menuItem_HelpMain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuItem_HelpMain.Click
        ' Click and Select both apply this rule, so whichever event arrives, the Register Now item
        ' and its separator line are hidden once the registrar reports full registration.
        If AppController.getRegistrar().isFullyRegistered Then
            menuItem_HelpLine1.Visible = False
            menuItem_RegisterNow.Visible = False
        Else
            menuItem_HelpLine1.Visible = True
            menuItem_RegisterNow.Visible = True
        End If
    End Sub

    Private Sub menuItem_HelpMain_Select(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuItem_HelpMain.Select
        ' This is the same visibility rule as the Click handler.
        If AppController.getRegistrar().isFullyRegistered Then
            menuItem_HelpLine1.Visible = False
            menuItem_RegisterNow.Visible = False
        Else
            menuItem_HelpLine1.Visible = True
            menuItem_RegisterNow.Visible = True
        End If
    End Sub

    Private Sub menuItem_About_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuItem_About.Click
        Dim lvAbout As New About
        lvAbout.ShowDialog()
    End Sub

    Private Sub menuItem_Tutorial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuItem_Tutorial.Click
        ' Tutorial and Help Index differ only in the compiled help file name passed to
        ' UtilityFunctions.LauchCHMFile.
        UtilityFunctions.LauchCHMFile("TournamentTutorial.chm")
    End Sub

    Private Sub menuItem_Help_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuItem_Help.Click
        UtilityFunctions.LauchCHMFile("TournamentHelp.chm")
    End Sub

    Private Sub menuItem_Publish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuItem_Publish.Click
        ' ProcessStartInfo's UseShellExecute defaults to true on .NET Framework, so starting the
        ' URL hands it to the shell, which opens the default browser.
        Dim lvInfo As New System.Diagnostics.ProcessStartInfo("http://www.publish-site.example/")
        Try
            System.Diagnostics.Process.Start(lvInfo)
        Catch ex As Exception
            MsgBox("Unable to launch default browser.")
        End Try
    End Sub

End Class
