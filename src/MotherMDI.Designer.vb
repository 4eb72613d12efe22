Partial Class MotherMDI
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
    Friend WithEvents menuItem_Save As System.Windows.Forms.MenuItem
    Friend WithEvents menuItem_New As System.Windows.Forms.MenuItem
    Friend WithEvents menuItem_Open As System.Windows.Forms.MenuItem
    Friend WithEvents menuItem_SaveAs As System.Windows.Forms.MenuItem
    Friend WithEvents menuItem_File As System.Windows.Forms.MenuItem
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents menuItem_Print As System.Windows.Forms.MenuItem
    Friend WithEvents menuItem_Export As System.Windows.Forms.MenuItem
    Friend WithEvents menuItem_Exit As System.Windows.Forms.MenuItem
    Friend WithEvents menuItem_Tournament As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents menuItem_DivisionManager As System.Windows.Forms.MenuItem
    Friend WithEvents menuItem_Controller As System.Windows.Forms.MenuItem
    Friend WithEvents menuItem_Reports As System.Windows.Forms.MenuItem
    Friend WithEvents menuItem_RankingReports As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents menuItem_PlayAreaReport As System.Windows.Forms.MenuItem
    Friend WithEvents menuItem_GameReport As System.Windows.Forms.MenuItem
    Friend WithEvents menuItem_GameInterface As System.Windows.Forms.MenuItem
    Friend WithEvents menuItem_RegisterNow As System.Windows.Forms.MenuItem
    Friend WithEvents menuItem_Tutorial As System.Windows.Forms.MenuItem
    Friend WithEvents menuItem_Help As System.Windows.Forms.MenuItem
    Friend WithEvents menuItem_About As System.Windows.Forms.MenuItem
    Friend WithEvents menuItem_HelpLine1 As System.Windows.Forms.MenuItem
    Friend WithEvents menuItem_HelpMain As System.Windows.Forms.MenuItem
    Friend WithEvents menuItem_HTMLExport As System.Windows.Forms.MenuItem
    Friend WithEvents menuItem_Publish As System.Windows.Forms.MenuItem

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(MotherMDI))
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.menuItem_File = New System.Windows.Forms.MenuItem
        Me.menuItem_New = New System.Windows.Forms.MenuItem
        Me.menuItem_Open = New System.Windows.Forms.MenuItem
        Me.menuItem_SaveAs = New System.Windows.Forms.MenuItem
        Me.menuItem_Save = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.menuItem_Print = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.menuItem_Publish = New System.Windows.Forms.MenuItem
        Me.menuItem_Export = New System.Windows.Forms.MenuItem
        Me.menuItem_HTMLExport = New System.Windows.Forms.MenuItem
        Me.MenuItem13 = New System.Windows.Forms.MenuItem
        Me.menuItem_Exit = New System.Windows.Forms.MenuItem
        Me.menuItem_Tournament = New System.Windows.Forms.MenuItem
        Me.menuItem_DivisionManager = New System.Windows.Forms.MenuItem
        Me.menuItem_GameInterface = New System.Windows.Forms.MenuItem
        Me.menuItem_Controller = New System.Windows.Forms.MenuItem
        Me.menuItem_Reports = New System.Windows.Forms.MenuItem
        Me.menuItem_GameReport = New System.Windows.Forms.MenuItem
        Me.menuItem_PlayAreaReport = New System.Windows.Forms.MenuItem
        Me.menuItem_RankingReports = New System.Windows.Forms.MenuItem
        Me.menuItem_HelpMain = New System.Windows.Forms.MenuItem
        Me.menuItem_RegisterNow = New System.Windows.Forms.MenuItem
        Me.menuItem_HelpLine1 = New System.Windows.Forms.MenuItem
        Me.menuItem_Tutorial = New System.Windows.Forms.MenuItem
        Me.menuItem_Help = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.menuItem_About = New System.Windows.Forms.MenuItem
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menuItem_File, Me.menuItem_Tournament, Me.menuItem_Reports, Me.menuItem_HelpMain})
        '
        'menuItem_File
        '
        Me.menuItem_File.Index = 0
        Me.menuItem_File.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menuItem_New, Me.menuItem_Open, Me.menuItem_SaveAs, Me.menuItem_Save, Me.MenuItem8, Me.menuItem_Print, Me.MenuItem9, Me.menuItem_Publish, Me.menuItem_Export, Me.menuItem_HTMLExport, Me.MenuItem13, Me.menuItem_Exit})
        Me.menuItem_File.Text = "File"
        '
        'menuItem_New
        '
        Me.menuItem_New.Index = 0
        Me.menuItem_New.Text = "New..."
        '
        'menuItem_Open
        '
        Me.menuItem_Open.Index = 1
        Me.menuItem_Open.Text = "Open"
        '
        'menuItem_SaveAs
        '
        Me.menuItem_SaveAs.Index = 2
        Me.menuItem_SaveAs.Text = "Save As..."
        '
        'menuItem_Save
        '
        Me.menuItem_Save.Index = 3
        Me.menuItem_Save.Text = "Save"
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 4
        Me.MenuItem8.Text = "-"
        '
        'menuItem_Print
        '
        Me.menuItem_Print.Index = 5
        Me.menuItem_Print.Text = "Print Bracket"
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 6
        Me.MenuItem9.Text = "-"
        '
        'menuItem_Publish
        '
        Me.menuItem_Publish.Index = 7
        Me.menuItem_Publish.Text = "Publish To Website"
        '
        'menuItem_Export
        '
        Me.menuItem_Export.Index = 8
        Me.menuItem_Export.Text = "Image Export(s)..."
        '
        'menuItem_HTMLExport
        '
        Me.menuItem_HTMLExport.Index = 9
        Me.menuItem_HTMLExport.Text = "Internet Export(s)..."
        '
        'MenuItem13
        '
        Me.MenuItem13.Index = 10
        Me.MenuItem13.Text = "-"
        '
        'menuItem_Exit
        '
        Me.menuItem_Exit.Index = 11
        Me.menuItem_Exit.Text = "Exit"
        '
        'menuItem_Tournament
        '
        Me.menuItem_Tournament.Index = 1
        Me.menuItem_Tournament.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menuItem_DivisionManager, Me.menuItem_GameInterface, Me.menuItem_Controller})
        Me.menuItem_Tournament.Text = "My Tournament"
        '
        'menuItem_DivisionManager
        '
        Me.menuItem_DivisionManager.Index = 0
        Me.menuItem_DivisionManager.Text = "Automated Placement && Settings"
        '
        'menuItem_GameInterface
        '
        Me.menuItem_GameInterface.Index = 1
        Me.menuItem_GameInterface.Text = "Manual Placement"
        '
        'menuItem_Controller
        '
        Me.menuItem_Controller.Index = 2
        Me.menuItem_Controller.Text = "Tournament Controller"
        '
        'menuItem_Reports
        '
        Me.menuItem_Reports.Index = 2
        Me.menuItem_Reports.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menuItem_GameReport, Me.menuItem_PlayAreaReport, Me.menuItem_RankingReports})
        Me.menuItem_Reports.Text = "Reports"
        '
        'menuItem_GameReport
        '
        Me.menuItem_GameReport.Index = 0
        Me.menuItem_GameReport.Text = "Games"
        '
        'menuItem_PlayAreaReport
        '
        Me.menuItem_PlayAreaReport.Index = 1
        Me.menuItem_PlayAreaReport.Text = "Timeslot Assignments"
        '
        'menuItem_RankingReports
        '
        Me.menuItem_RankingReports.Index = 2
        Me.menuItem_RankingReports.Text = "Pool Rankings"
        '
        'menuItem_HelpMain
        '
        Me.menuItem_HelpMain.Index = 3
        Me.menuItem_HelpMain.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menuItem_RegisterNow, Me.menuItem_HelpLine1, Me.menuItem_Tutorial, Me.menuItem_Help, Me.MenuItem2, Me.menuItem_About})
        Me.menuItem_HelpMain.Text = "Help"
        '
        'menuItem_RegisterNow
        '
        Me.menuItem_RegisterNow.Index = 0
        Me.menuItem_RegisterNow.Text = "Register Now"
        '
        'menuItem_HelpLine1
        '
        Me.menuItem_HelpLine1.Index = 1
        Me.menuItem_HelpLine1.Text = "-"
        '
        'menuItem_Tutorial
        '
        Me.menuItem_Tutorial.Index = 2
        Me.menuItem_Tutorial.Text = "Tutorial"
        '
        'menuItem_Help
        '
        Me.menuItem_Help.Index = 3
        Me.menuItem_Help.Text = "Help Index"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 4
        Me.MenuItem2.Text = "-"
        '
        'menuItem_About
        '
        Me.menuItem_About.Index = 5
        Me.menuItem_About.Text = "About"
        '
        'SaveFileDialog
        '
        Me.SaveFileDialog.FileName = "doc1"
        '
        'MotherMDI
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(672, 345)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.Menu = Me.MainMenu1
        Me.Name = "MotherMDI"
        Me.Text = "Tournament Scheduler 2005"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized

    End Sub

End Class
