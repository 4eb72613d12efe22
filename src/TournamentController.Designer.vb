<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TournamentController
   Inherits System.Windows.Forms.Form

   'Form overrides dispose to clean up the component list.
   Protected Overrides Sub Dispose(ByVal disposing As Boolean)
      If disposing Then
         If Not (components Is Nothing) Then
            components.Dispose()
         End If
      End If
      MyBase.Dispose(disposing)
   End Sub

   Friend WithEvents Splitter1 As System.Windows.Forms.Splitter

   Friend WithEvents BracketDisplayPanel As System.Windows.Forms.Panel

   'Required by the Windows Form Designer
   Private components As System.ComponentModel.IContainer

   Friend WithEvents BracketImage As System.Windows.Forms.PictureBox
   Friend WithEvents Label2 As System.Windows.Forms.Label
   Friend WithEvents PoolDisplayPanel As System.Windows.Forms.Panel
   Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
   Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
   Friend WithEvents ColumnHeader9 As System.Windows.Forms.ColumnHeader
   Friend WithEvents ColumnHeader10 As System.Windows.Forms.ColumnHeader
   Friend WithEvents ColumnHeader11 As System.Windows.Forms.ColumnHeader
   Friend WithEvents ColumnHeader12 As System.Windows.Forms.ColumnHeader
   Friend WithEvents Panel1 As System.Windows.Forms.Panel
   Friend WithEvents SubmitButton As System.Windows.Forms.Button
   Friend WithEvents Label6 As System.Windows.Forms.Label
   Friend WithEvents Label3 As System.Windows.Forms.Label
   Friend WithEvents Label7 As System.Windows.Forms.Label
   Friend WithEvents RoundList As System.Windows.Forms.ComboBox
   Friend WithEvents DivisionList As System.Windows.Forms.ComboBox
   Friend WithEvents PoolRankList As System.Windows.Forms.ListView
   Friend WithEvents PoolDisplayChoice As System.Windows.Forms.ComboBox
   Friend WithEvents PoolDisplayRB As System.Windows.Forms.RadioButton
   Friend WithEvents BracketDisplayRB As System.Windows.Forms.RadioButton
   Friend WithEvents GameList As System.Windows.Forms.ComboBox
   Friend WithEvents AwayScoreBox As System.Windows.Forms.NumericUpDown
   Friend WithEvents HomeScoreBox As System.Windows.Forms.NumericUpDown
   Friend WithEvents Tie_RB As System.Windows.Forms.RadioButton
   Friend WithEvents AwayWin_RB As System.Windows.Forms.RadioButton
   Friend WithEvents HomeWin_RB As System.Windows.Forms.RadioButton
   Friend WithEvents Unplayed_RB As System.Windows.Forms.RadioButton
   Friend WithEvents HomeNameLabel As System.Windows.Forms.Label
   Friend WithEvents AwayNameLabel As System.Windows.Forms.Label
   Friend WithEvents DivisionLabel As System.Windows.Forms.Label
   Friend WithEvents GameColumn As System.Windows.Forms.ColumnHeader
   Friend WithEvents RoundColumn As System.Windows.Forms.ColumnHeader
   Friend WithEvents PoolColumn As System.Windows.Forms.ColumnHeader
   Friend WithEvents HomeColumn As System.Windows.Forms.ColumnHeader
   Friend WithEvents AwayColumn As System.Windows.Forms.ColumnHeader
   Friend WithEvents ScoreColumn As System.Windows.Forms.ColumnHeader
   Friend WithEvents StatusColumn As System.Windows.Forms.ColumnHeader
   Friend WithEvents PoolGamesList As System.Windows.Forms.ListView
   Friend WithEvents TimeColumn As System.Windows.Forms.ColumnHeader
   Friend WithEvents FieldColumn As System.Windows.Forms.ColumnHeader
   Friend WithEvents ZoomButton As System.Windows.Forms.Button
   Friend WithEvents ZoomUpDown As System.Windows.Forms.NumericUpDown
   Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
   Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
   Friend WithEvents DetailUpDown As System.Windows.Forms.NumericUpDown
   Friend WithEvents DetailFontLabel As System.Windows.Forms.Label
   Friend WithEvents TeamFontUpDown As System.Windows.Forms.NumericUpDown
   Friend WithEvents TeamFontSizeLabel As System.Windows.Forms.Label

   'NOTE: The following procedure is required by the Windows Form Designer
   'It can be modified using the Windows Form Designer. 
   'Do not modify it using the code editor.
   <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
      Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(TournamentController))
      Me.Splitter1 = New System.Windows.Forms.Splitter
      Me.RoundList = New System.Windows.Forms.ComboBox
      Me.DivisionList = New System.Windows.Forms.ComboBox
      Me.BracketDisplayPanel = New System.Windows.Forms.Panel
      Me.BracketImage = New System.Windows.Forms.PictureBox
      Me.DivisionLabel = New System.Windows.Forms.Label
      Me.GameList = New System.Windows.Forms.ComboBox
      Me.Label2 = New System.Windows.Forms.Label
      Me.PoolDisplayPanel = New System.Windows.Forms.Panel
      Me.PoolRankList = New System.Windows.Forms.ListView
      Me.ColumnHeader12 = New System.Windows.Forms.ColumnHeader
      Me.ColumnHeader11 = New System.Windows.Forms.ColumnHeader
      Me.ColumnHeader7 = New System.Windows.Forms.ColumnHeader
      Me.ColumnHeader8 = New System.Windows.Forms.ColumnHeader
      Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
      Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
      Me.ColumnHeader9 = New System.Windows.Forms.ColumnHeader
      Me.ColumnHeader10 = New System.Windows.Forms.ColumnHeader
      Me.PoolDisplayChoice = New System.Windows.Forms.ComboBox
      Me.PoolGamesList = New System.Windows.Forms.ListView
      Me.GameColumn = New System.Windows.Forms.ColumnHeader
      Me.TimeColumn = New System.Windows.Forms.ColumnHeader
      Me.FieldColumn = New System.Windows.Forms.ColumnHeader
      Me.PoolColumn = New System.Windows.Forms.ColumnHeader
      Me.RoundColumn = New System.Windows.Forms.ColumnHeader
      Me.HomeColumn = New System.Windows.Forms.ColumnHeader
      Me.AwayColumn = New System.Windows.Forms.ColumnHeader
      Me.ScoreColumn = New System.Windows.Forms.ColumnHeader
      Me.StatusColumn = New System.Windows.Forms.ColumnHeader
      Me.Panel1 = New System.Windows.Forms.Panel
      Me.SubmitButton = New System.Windows.Forms.Button
      Me.Label6 = New System.Windows.Forms.Label
      Me.AwayScoreBox = New System.Windows.Forms.NumericUpDown
      Me.Label3 = New System.Windows.Forms.Label
      Me.HomeScoreBox = New System.Windows.Forms.NumericUpDown
      Me.Tie_RB = New System.Windows.Forms.RadioButton
      Me.AwayWin_RB = New System.Windows.Forms.RadioButton
      Me.HomeWin_RB = New System.Windows.Forms.RadioButton
      Me.Unplayed_RB = New System.Windows.Forms.RadioButton
      Me.HomeNameLabel = New System.Windows.Forms.Label
      Me.AwayNameLabel = New System.Windows.Forms.Label
      Me.PoolDisplayRB = New System.Windows.Forms.RadioButton
      Me.BracketDisplayRB = New System.Windows.Forms.RadioButton
      Me.Label7 = New System.Windows.Forms.Label
      Me.ZoomButton = New System.Windows.Forms.Button
      Me.ZoomUpDown = New System.Windows.Forms.NumericUpDown
      Me.DetailUpDown = New System.Windows.Forms.NumericUpDown
      Me.DetailFontLabel = New System.Windows.Forms.Label
      Me.TeamFontUpDown = New System.Windows.Forms.NumericUpDown
      Me.TeamFontSizeLabel = New System.Windows.Forms.Label
      Me.BracketDisplayPanel.SuspendLayout()
      Me.PoolDisplayPanel.SuspendLayout()
      Me.Panel1.SuspendLayout()
      CType(Me.AwayScoreBox, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.HomeScoreBox, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.ZoomUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.DetailUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.TeamFontUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.SuspendLayout()
      '
      'Splitter1
      '
      Me.Splitter1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
      Me.Splitter1.Cursor = System.Windows.Forms.Cursors.Arrow
      Me.Splitter1.Location = New System.Drawing.Point(0, 0)
      Me.Splitter1.Name = "Splitter1"
      Me.Splitter1.Size = New System.Drawing.Size(160, 493)
      Me.Splitter1.TabIndex = 0
      Me.Splitter1.TabStop = False
      '
      'RoundList
      '
      Me.RoundList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
      Me.RoundList.Location = New System.Drawing.Point(8, 56)
      Me.RoundList.Name = "RoundList"
      Me.RoundList.Size = New System.Drawing.Size(128, 21)
      Me.RoundList.TabIndex = 1
      '
      'DivisionList
      '
      Me.DivisionList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
      Me.DivisionList.Location = New System.Drawing.Point(8, 32)
      Me.DivisionList.Name = "DivisionList"
      Me.DivisionList.Size = New System.Drawing.Size(128, 21)
      Me.DivisionList.TabIndex = 2
      '
      'BracketDisplayPanel
      '
      Me.BracketDisplayPanel.AutoScroll = True
      Me.BracketDisplayPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
      Me.BracketDisplayPanel.Controls.Add(Me.BracketImage)
      Me.BracketDisplayPanel.Location = New System.Drawing.Point(168, 72)
      Me.BracketDisplayPanel.Name = "BracketDisplayPanel"
      Me.BracketDisplayPanel.Size = New System.Drawing.Size(488, 376)
      Me.BracketDisplayPanel.TabIndex = 9
      '
      'BracketImage
      '
      Me.BracketImage.Location = New System.Drawing.Point(0, 0)
      Me.BracketImage.Name = "BracketImage"
      Me.BracketImage.Size = New System.Drawing.Size(336, 160)
      Me.BracketImage.TabIndex = 7
      Me.BracketImage.TabStop = False
      '
      'DivisionLabel
      '
      Me.DivisionLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                  Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.DivisionLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.DivisionLabel.Location = New System.Drawing.Point(160, 8)
      Me.DivisionLabel.Name = "DivisionLabel"
      Me.DivisionLabel.Size = New System.Drawing.Size(632, 24)
      Me.DivisionLabel.TabIndex = 10
      Me.DivisionLabel.Text = "Division"
      Me.DivisionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
      '
      'GameList
      '
      Me.GameList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
      Me.GameList.Location = New System.Drawing.Point(8, 96)
      Me.GameList.Name = "GameList"
      Me.GameList.Size = New System.Drawing.Size(88, 21)
      Me.GameList.TabIndex = 11
      '
      'Label2
      '
      Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.Label2.Location = New System.Drawing.Point(8, 8)
      Me.Label2.Name = "Label2"
      Me.Label2.Size = New System.Drawing.Size(136, 16)
      Me.Label2.TabIndex = 16
      Me.Label2.Text = "Enter Game Results"
      Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
      '
      'PoolDisplayPanel
      '
      Me.PoolDisplayPanel.Controls.Add(Me.PoolRankList)
      Me.PoolDisplayPanel.Controls.Add(Me.PoolDisplayChoice)
      Me.PoolDisplayPanel.Controls.Add(Me.PoolGamesList)
      Me.PoolDisplayPanel.Location = New System.Drawing.Point(168, 72)
      Me.PoolDisplayPanel.Name = "PoolDisplayPanel"
      Me.PoolDisplayPanel.Size = New System.Drawing.Size(640, 440)
      Me.PoolDisplayPanel.TabIndex = 23
      '
      'PoolRankList
      '
      Me.PoolRankList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader12, Me.ColumnHeader11, Me.ColumnHeader7, Me.ColumnHeader8, Me.ColumnHeader2, Me.ColumnHeader1, Me.ColumnHeader9, Me.ColumnHeader10})
      Me.PoolRankList.FullRowSelect = True
      Me.PoolRankList.HideSelection = False
      Me.PoolRankList.LabelWrap = False
      Me.PoolRankList.Location = New System.Drawing.Point(0, 40)
      Me.PoolRankList.MultiSelect = False
      Me.PoolRankList.Name = "PoolRankList"
      Me.PoolRankList.Size = New System.Drawing.Size(640, 392)
      Me.PoolRankList.Sorting = System.Windows.Forms.SortOrder.Ascending
      Me.PoolRankList.TabIndex = 2
      Me.PoolRankList.View = System.Windows.Forms.View.Details
      '
      'ColumnHeader12
      '
      Me.ColumnHeader12.Text = "Rank"
      Me.ColumnHeader12.Width = 43
      '
      'ColumnHeader11
      '
      Me.ColumnHeader11.Text = "From Pool"
      Me.ColumnHeader11.Width = 65
      '
      'ColumnHeader7
      '
      Me.ColumnHeader7.Text = "Team"
      Me.ColumnHeader7.Width = 86
      '
      'ColumnHeader8
      '
      Me.ColumnHeader8.Text = "Record"
      Me.ColumnHeader8.Width = 54
      '
      'ColumnHeader2
      '
      Me.ColumnHeader2.Text = "Rank Points"
      Me.ColumnHeader2.Width = 78
      '
      'ColumnHeader1
      '
      Me.ColumnHeader1.Text = "H2H"
      Me.ColumnHeader1.Width = 40
      '
      'ColumnHeader9
      '
      Me.ColumnHeader9.Text = "Offense Scored"
      Me.ColumnHeader9.Width = 90
      '
      'ColumnHeader10
      '
      Me.ColumnHeader10.Text = "Defense Allowed"
      Me.ColumnHeader10.Width = 93
      '
      'PoolDisplayChoice
      '
      Me.PoolDisplayChoice.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
      Me.PoolDisplayChoice.Items.AddRange(New Object() {"Pool Games", "Pool Rankings"})
      Me.PoolDisplayChoice.Location = New System.Drawing.Point(8, 8)
      Me.PoolDisplayChoice.Name = "PoolDisplayChoice"
      Me.PoolDisplayChoice.Size = New System.Drawing.Size(160, 21)
      Me.PoolDisplayChoice.TabIndex = 1
      '
      'PoolGamesList
      '
      Me.PoolGamesList.AllowColumnReorder = True
      Me.PoolGamesList.AutoArrange = False
      Me.PoolGamesList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.GameColumn, Me.TimeColumn, Me.FieldColumn, Me.PoolColumn, Me.RoundColumn, Me.HomeColumn, Me.AwayColumn, Me.ScoreColumn, Me.StatusColumn})
      Me.PoolGamesList.FullRowSelect = True
      Me.PoolGamesList.GridLines = True
      Me.PoolGamesList.HideSelection = False
      Me.PoolGamesList.Location = New System.Drawing.Point(0, 40)
      Me.PoolGamesList.MultiSelect = False
      Me.PoolGamesList.Name = "PoolGamesList"
      Me.PoolGamesList.Size = New System.Drawing.Size(640, 320)
      Me.PoolGamesList.TabIndex = 3
      Me.PoolGamesList.View = System.Windows.Forms.View.Details
      '
      'GameColumn
      '
      Me.GameColumn.Text = "Game #"
      Me.GameColumn.Width = 50
      '
      'TimeColumn
      '
      Me.TimeColumn.Text = "Date & Time"
      Me.TimeColumn.Width = 129
      '
      'FieldColumn
      '
      Me.FieldColumn.Text = "Location"
      '
      'PoolColumn
      '
      Me.PoolColumn.Text = "Pool"
      Me.PoolColumn.Width = 55
      '
      'RoundColumn
      '
      Me.RoundColumn.Text = "Round"
      Me.RoundColumn.Width = 45
      '
      'HomeColumn
      '
      Me.HomeColumn.Text = "Home"
      Me.HomeColumn.Width = 90
      '
      'AwayColumn
      '
      Me.AwayColumn.Text = "Away"
      Me.AwayColumn.Width = 90
      '
      'ScoreColumn
      '
      Me.ScoreColumn.Text = "Score"
      '
      'StatusColumn
      '
      Me.StatusColumn.Text = "Status"
      Me.StatusColumn.Width = 85
      '
      'Panel1
      '
      Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
      Me.Panel1.Controls.Add(Me.SubmitButton)
      Me.Panel1.Controls.Add(Me.Label6)
      Me.Panel1.Controls.Add(Me.AwayScoreBox)
      Me.Panel1.Controls.Add(Me.Label3)
      Me.Panel1.Controls.Add(Me.HomeScoreBox)
      Me.Panel1.Controls.Add(Me.Tie_RB)
      Me.Panel1.Controls.Add(Me.AwayWin_RB)
      Me.Panel1.Controls.Add(Me.HomeWin_RB)
      Me.Panel1.Controls.Add(Me.Unplayed_RB)
      Me.Panel1.Controls.Add(Me.HomeNameLabel)
      Me.Panel1.Controls.Add(Me.AwayNameLabel)
      Me.Panel1.Location = New System.Drawing.Point(0, 112)
      Me.Panel1.Name = "Panel1"
      Me.Panel1.Size = New System.Drawing.Size(152, 216)
      Me.Panel1.TabIndex = 24
      '
      'SubmitButton
      '
      Me.SubmitButton.Location = New System.Drawing.Point(32, 176)
      Me.SubmitButton.Name = "SubmitButton"
      Me.SubmitButton.Size = New System.Drawing.Size(80, 24)
      Me.SubmitButton.TabIndex = 35
      Me.SubmitButton.Text = "Submit"
      '
      'Label6
      '
      Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.Label6.Location = New System.Drawing.Point(8, 80)
      Me.Label6.Name = "Label6"
      Me.Label6.Size = New System.Drawing.Size(80, 16)
      Me.Label6.TabIndex = 34
      Me.Label6.Text = "Result:"
      '
      'AwayScoreBox
      '
      Me.AwayScoreBox.Location = New System.Drawing.Point(96, 56)
      Me.AwayScoreBox.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
      Me.AwayScoreBox.Name = "AwayScoreBox"
      Me.AwayScoreBox.Size = New System.Drawing.Size(48, 20)
      Me.AwayScoreBox.TabIndex = 32
      '
      'Label3
      '
      Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.Label3.Location = New System.Drawing.Point(8, 8)
      Me.Label3.Name = "Label3"
      Me.Label3.Size = New System.Drawing.Size(96, 16)
      Me.Label3.TabIndex = 30
      Me.Label3.Text = "Score:"
      '
      'HomeScoreBox
      '
      Me.HomeScoreBox.Location = New System.Drawing.Point(96, 32)
      Me.HomeScoreBox.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
      Me.HomeScoreBox.Name = "HomeScoreBox"
      Me.HomeScoreBox.Size = New System.Drawing.Size(48, 20)
      Me.HomeScoreBox.TabIndex = 29
      '
      'Tie_RB
      '
      Me.Tie_RB.Location = New System.Drawing.Point(24, 144)
      Me.Tie_RB.Name = "Tie_RB"
      Me.Tie_RB.Size = New System.Drawing.Size(112, 16)
      Me.Tie_RB.TabIndex = 28
      Me.Tie_RB.Text = "Tie"
      '
      'AwayWin_RB
      '
      Me.AwayWin_RB.Location = New System.Drawing.Point(24, 128)
      Me.AwayWin_RB.Name = "AwayWin_RB"
      Me.AwayWin_RB.Size = New System.Drawing.Size(120, 16)
      Me.AwayWin_RB.TabIndex = 27
      Me.AwayWin_RB.Text = "Away Win"
      '
      'HomeWin_RB
      '
      Me.HomeWin_RB.Location = New System.Drawing.Point(24, 112)
      Me.HomeWin_RB.Name = "HomeWin_RB"
      Me.HomeWin_RB.Size = New System.Drawing.Size(120, 16)
      Me.HomeWin_RB.TabIndex = 26
      Me.HomeWin_RB.Text = "Home Win"
      '
      'Unplayed_RB
      '
      Me.Unplayed_RB.Location = New System.Drawing.Point(24, 96)
      Me.Unplayed_RB.Name = "Unplayed_RB"
      Me.Unplayed_RB.Size = New System.Drawing.Size(112, 16)
      Me.Unplayed_RB.TabIndex = 25
      Me.Unplayed_RB.Text = "Unplayed"
      '
      'HomeNameLabel
      '
      Me.HomeNameLabel.Location = New System.Drawing.Point(0, 32)
      Me.HomeNameLabel.Name = "HomeNameLabel"
      Me.HomeNameLabel.Size = New System.Drawing.Size(104, 16)
      Me.HomeNameLabel.TabIndex = 31
      Me.HomeNameLabel.Text = "Home Team"
      '
      'AwayNameLabel
      '
      Me.AwayNameLabel.Location = New System.Drawing.Point(0, 56)
      Me.AwayNameLabel.Name = "AwayNameLabel"
      Me.AwayNameLabel.Size = New System.Drawing.Size(104, 16)
      Me.AwayNameLabel.TabIndex = 33
      Me.AwayNameLabel.Text = "Away Team"
      '
      'PoolDisplayRB
      '
      Me.PoolDisplayRB.Location = New System.Drawing.Point(256, 40)
      Me.PoolDisplayRB.Name = "PoolDisplayRB"
      Me.PoolDisplayRB.Size = New System.Drawing.Size(72, 16)
      Me.PoolDisplayRB.TabIndex = 25
      Me.PoolDisplayRB.Text = "Pool Play"
      '
      'BracketDisplayRB
      '
      Me.BracketDisplayRB.Location = New System.Drawing.Point(328, 40)
      Me.BracketDisplayRB.Name = "BracketDisplayRB"
      Me.BracketDisplayRB.Size = New System.Drawing.Size(72, 16)
      Me.BracketDisplayRB.TabIndex = 26
      Me.BracketDisplayRB.Text = "Bracket"
      '
      'Label7
      '
      Me.Label7.Location = New System.Drawing.Point(168, 40)
      Me.Label7.Name = "Label7"
      Me.Label7.Size = New System.Drawing.Size(88, 16)
      Me.Label7.TabIndex = 27
      Me.Label7.Text = "Display Options:"
      '
      'ZoomButton
      '
      Me.ZoomButton.Image = CType(resources.GetObject("ZoomButton.Image"), System.Drawing.Image)
      Me.ZoomButton.ImageAlign = System.Drawing.ContentAlignment.TopLeft
      Me.ZoomButton.Location = New System.Drawing.Point(448, 40)
      Me.ZoomButton.Name = "ZoomButton"
      Me.ZoomButton.Size = New System.Drawing.Size(26, 26)
      Me.ZoomButton.TabIndex = 29
      Me.ZoomButton.Tag = ""
      '
      'ZoomUpDown
      '
      Me.ZoomUpDown.Location = New System.Drawing.Point(400, 40)
      Me.ZoomUpDown.Name = "ZoomUpDown"
      Me.ZoomUpDown.Size = New System.Drawing.Size(45, 20)
      Me.ZoomUpDown.TabIndex = 30
      Me.ZoomUpDown.Value = New Decimal(New Integer() {100, 0, 0, 0})
      '
      'DetailUpDown
      '
      Me.DetailUpDown.Location = New System.Drawing.Point(704, 40)
      Me.DetailUpDown.Maximum = New Decimal(New Integer() {30, 0, 0, 0})
      Me.DetailUpDown.Name = "DetailUpDown"
      Me.DetailUpDown.Size = New System.Drawing.Size(45, 20)
      Me.DetailUpDown.TabIndex = 46
      Me.DetailUpDown.Value = BracketImageFactory.DETAIL_FONT_SIZE
      '
      'DetailFontLabel
      '
      Me.DetailFontLabel.Location = New System.Drawing.Point(624, 40)
      Me.DetailFontLabel.Name = "DetailFontLabel"
      Me.DetailFontLabel.Size = New System.Drawing.Size(88, 12)
      Me.DetailFontLabel.TabIndex = 45
      Me.DetailFontLabel.Text = "Detail Font Size"
      '
      'TeamFontUpDown
      '
      Me.TeamFontUpDown.Location = New System.Drawing.Point(568, 40)
      Me.TeamFontUpDown.Maximum = New Decimal(New Integer() {30, 0, 0, 0})
      Me.TeamFontUpDown.Name = "TeamFontUpDown"
      Me.TeamFontUpDown.Size = New System.Drawing.Size(45, 20)
      Me.TeamFontUpDown.TabIndex = 44
      Me.TeamFontUpDown.Value = BracketImageFactory.TEAM_FONT_SIZE
      '
      'TeamFontSizeLabel
      '
      Me.TeamFontSizeLabel.Location = New System.Drawing.Point(480, 40)
      Me.TeamFontSizeLabel.Name = "TeamFontSizeLabel"
      Me.TeamFontSizeLabel.Size = New System.Drawing.Size(88, 12)
      Me.TeamFontSizeLabel.TabIndex = 43
      Me.TeamFontSizeLabel.Text = "Team Font Size"
      '
      'TournamentController
      '
      Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
      Me.ClientSize = New System.Drawing.Size(800, 493)
      Me.ControlBox = False
      Me.Controls.Add(Me.DetailUpDown)
      Me.Controls.Add(Me.DetailFontLabel)
      Me.Controls.Add(Me.TeamFontUpDown)
      Me.Controls.Add(Me.TeamFontSizeLabel)
      Me.Controls.Add(Me.ZoomUpDown)
      Me.Controls.Add(Me.ZoomButton)
      Me.Controls.Add(Me.GameList)
      Me.Controls.Add(Me.Label7)
      Me.Controls.Add(Me.BracketDisplayRB)
      Me.Controls.Add(Me.PoolDisplayRB)
      Me.Controls.Add(Me.Panel1)
      Me.Controls.Add(Me.Label2)
      Me.Controls.Add(Me.DivisionLabel)
      Me.Controls.Add(Me.DivisionList)
      Me.Controls.Add(Me.RoundList)
      Me.Controls.Add(Me.Splitter1)
      Me.Controls.Add(Me.PoolDisplayPanel)
      Me.Controls.Add(Me.BracketDisplayPanel)
      Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
      Me.Name = "TournamentController"
      Me.ShowInTaskbar = False
      Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
      Me.Text = "Tournament Controller"
      Me.BracketDisplayPanel.ResumeLayout(False)
      Me.PoolDisplayPanel.ResumeLayout(False)
      Me.Panel1.ResumeLayout(False)
      CType(Me.AwayScoreBox, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.HomeScoreBox, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.ZoomUpDown, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.DetailUpDown, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.TeamFontUpDown, System.ComponentModel.ISupportInitialize).EndInit()
      Me.ResumeLayout(False)

   End Sub
End Class
