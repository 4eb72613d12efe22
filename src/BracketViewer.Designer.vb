<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BracketViewer
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ZoomUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents ZoomButton As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents BracketDisplayRB As System.Windows.Forms.RadioButton
    Friend WithEvents PoolDisplayRB As System.Windows.Forms.RadioButton
    Friend WithEvents DivisionLabel As System.Windows.Forms.Label
    Friend WithEvents PoolDisplayPanel As System.Windows.Forms.Panel
    Friend WithEvents PoolGamesList As System.Windows.Forms.ListView
    Friend WithEvents GameColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents TimeColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents FieldColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents PoolColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents RoundColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents HomeColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents AwayColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents BracketDisplayPanel As System.Windows.Forms.Panel
    Friend WithEvents BracketImage As System.Windows.Forms.PictureBox
    Friend WithEvents TeamFontSizeLabel As System.Windows.Forms.Label
    Friend WithEvents TeamFontUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents DetailUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents DetailFontLabel As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(BracketViewer))
        Me.ZoomUpDown = New System.Windows.Forms.NumericUpDown()
        Me.ZoomButton = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.BracketDisplayRB = New System.Windows.Forms.RadioButton()
        Me.PoolDisplayRB = New System.Windows.Forms.RadioButton()
        Me.DivisionLabel = New System.Windows.Forms.Label()
        Me.PoolDisplayPanel = New System.Windows.Forms.Panel()
        Me.PoolGamesList = New System.Windows.Forms.ListView()
        Me.GameColumn = New System.Windows.Forms.ColumnHeader()
        Me.TimeColumn = New System.Windows.Forms.ColumnHeader()
        Me.FieldColumn = New System.Windows.Forms.ColumnHeader()
        Me.PoolColumn = New System.Windows.Forms.ColumnHeader()
        Me.RoundColumn = New System.Windows.Forms.ColumnHeader()
        Me.HomeColumn = New System.Windows.Forms.ColumnHeader()
        Me.AwayColumn = New System.Windows.Forms.ColumnHeader()
        Me.BracketDisplayPanel = New System.Windows.Forms.Panel()
        Me.BracketImage = New System.Windows.Forms.PictureBox()
        Me.TeamFontSizeLabel = New System.Windows.Forms.Label()
        Me.TeamFontUpDown = New System.Windows.Forms.NumericUpDown()
        Me.DetailUpDown = New System.Windows.Forms.NumericUpDown()
        Me.DetailFontLabel = New System.Windows.Forms.Label()
        CType(Me.ZoomUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PoolDisplayPanel.SuspendLayout()
        Me.BracketDisplayPanel.SuspendLayout()
        CType(Me.TeamFontUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DetailUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ZoomUpDown
        '
        Me.ZoomUpDown.Location = New System.Drawing.Point(240, 32)
        Me.ZoomUpDown.Name = "ZoomUpDown"
        Me.ZoomUpDown.Size = New System.Drawing.Size(45, 20)
        Me.ZoomUpDown.TabIndex = 37
        Me.ZoomUpDown.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'ZoomButton
        '
        Me.ZoomButton.Image = CType(resources.GetObject("ZoomButton.Image"), System.Drawing.Image)
        Me.ZoomButton.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.ZoomButton.Location = New System.Drawing.Point(288, 32)
        Me.ZoomButton.Name = "ZoomButton"
        Me.ZoomButton.Size = New System.Drawing.Size(26, 26)
        Me.ZoomButton.TabIndex = 36
        Me.ZoomButton.Tag = ""
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(8, 32)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(88, 16)
        Me.Label7.TabIndex = 35
        Me.Label7.Text = "Display Options:"
        '
        'BracketDisplayRB
        '
        Me.BracketDisplayRB.Location = New System.Drawing.Point(168, 32)
        Me.BracketDisplayRB.Name = "BracketDisplayRB"
        Me.BracketDisplayRB.Size = New System.Drawing.Size(72, 16)
        Me.BracketDisplayRB.TabIndex = 34
        Me.BracketDisplayRB.Text = "Bracket"
        '
        'PoolDisplayRB
        '
        Me.PoolDisplayRB.Location = New System.Drawing.Point(96, 32)
        Me.PoolDisplayRB.Name = "PoolDisplayRB"
        Me.PoolDisplayRB.Size = New System.Drawing.Size(72, 16)
        Me.PoolDisplayRB.TabIndex = 33
        Me.PoolDisplayRB.Text = "Pool Play"
        '
        'DivisionLabel
        '
        Me.DivisionLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DivisionLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DivisionLabel.Location = New System.Drawing.Point(0, 0)
        Me.DivisionLabel.Name = "DivisionLabel"
        Me.DivisionLabel.Size = New System.Drawing.Size(656, 24)
        Me.DivisionLabel.TabIndex = 31
        Me.DivisionLabel.Text = "Division"
        Me.DivisionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PoolDisplayPanel
        '
        Me.PoolDisplayPanel.Controls.Add(Me.PoolGamesList)
        Me.PoolDisplayPanel.Location = New System.Drawing.Point(16, 72)
        Me.PoolDisplayPanel.Name = "PoolDisplayPanel"
        Me.PoolDisplayPanel.Size = New System.Drawing.Size(640, 440)
        Me.PoolDisplayPanel.TabIndex = 32
        '
        'PoolGamesList
        '
        Me.PoolGamesList.AllowColumnReorder = True
        Me.PoolGamesList.AutoArrange = False
        Me.PoolGamesList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.GameColumn, Me.TimeColumn, Me.FieldColumn, Me.PoolColumn, Me.RoundColumn, Me.HomeColumn, Me.AwayColumn})
        Me.PoolGamesList.FullRowSelect = True
        Me.PoolGamesList.GridLines = True
        Me.PoolGamesList.HideSelection = False
        Me.PoolGamesList.Location = New System.Drawing.Point(0, 8)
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
        'BracketDisplayPanel
        '
        Me.BracketDisplayPanel.AutoScroll = True
        Me.BracketDisplayPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.BracketDisplayPanel.Controls.Add(Me.BracketImage)
        Me.BracketDisplayPanel.Location = New System.Drawing.Point(8, 72)
        Me.BracketDisplayPanel.Name = "BracketDisplayPanel"
        Me.BracketDisplayPanel.Size = New System.Drawing.Size(488, 376)
        Me.BracketDisplayPanel.TabIndex = 38
        '
        'BracketImage
        '
        Me.BracketImage.Location = New System.Drawing.Point(0, 0)
        Me.BracketImage.Name = "BracketImage"
        Me.BracketImage.Size = New System.Drawing.Size(336, 160)
        Me.BracketImage.TabIndex = 7
        Me.BracketImage.TabStop = False
        '
        'TeamFontSizeLabel
        '
        Me.TeamFontSizeLabel.Location = New System.Drawing.Point(327, 35)
        Me.TeamFontSizeLabel.Name = "TeamFontSizeLabel"
        Me.TeamFontSizeLabel.Size = New System.Drawing.Size(88, 12)
        Me.TeamFontSizeLabel.TabIndex = 39
        Me.TeamFontSizeLabel.Text = "Team Font Size"
        '
        'TeamFontUpDown
        '
        Me.TeamFontUpDown.Location = New System.Drawing.Point(412, 33)
        Me.TeamFontUpDown.Maximum = New Decimal(New Integer() {30, 0, 0, 0})
        Me.TeamFontUpDown.Name = "TeamFontUpDown"
        Me.TeamFontUpDown.Size = New System.Drawing.Size(45, 20)
        Me.TeamFontUpDown.TabIndex = 40
        Me.TeamFontUpDown.Value = CType(BracketImageFactory.TEAM_FONT_SIZE, Decimal)
        '
        'DetailUpDown
        '
        Me.DetailUpDown.Location = New System.Drawing.Point(552, 32)
        Me.DetailUpDown.Maximum = New Decimal(New Integer() {30, 0, 0, 0})
        Me.DetailUpDown.Name = "DetailUpDown"
        Me.DetailUpDown.Size = New System.Drawing.Size(45, 20)
        Me.DetailUpDown.TabIndex = 42
        Me.DetailUpDown.Value = CType(BracketImageFactory.DETAIL_FONT_SIZE, Decimal)
        '
        'DetailFontLabel
        '
        Me.DetailFontLabel.Location = New System.Drawing.Point(467, 34)
        Me.DetailFontLabel.Name = "DetailFontLabel"
        Me.DetailFontLabel.Size = New System.Drawing.Size(88, 12)
        Me.DetailFontLabel.TabIndex = 41
        Me.DetailFontLabel.Text = "Detail Font Size"
        '
        'BracketViewer
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(648, 453)
        Me.Controls.Add(Me.DetailUpDown)
        Me.Controls.Add(Me.DetailFontLabel)
        Me.Controls.Add(Me.TeamFontUpDown)
        Me.Controls.Add(Me.TeamFontSizeLabel)
        Me.Controls.Add(Me.PoolDisplayPanel)
        Me.Controls.Add(Me.BracketDisplayPanel)
        Me.Controls.Add(Me.ZoomUpDown)
        Me.Controls.Add(Me.ZoomButton)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.BracketDisplayRB)
        Me.Controls.Add(Me.PoolDisplayRB)
        Me.Controls.Add(Me.DivisionLabel)
        Me.Name = "BracketViewer"
        Me.ShowInTaskbar = False
        Me.Text = "Pool & Bracket Viewer"
        CType(Me.ZoomUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PoolDisplayPanel.ResumeLayout(False)
        Me.BracketDisplayPanel.ResumeLayout(False)
        CType(Me.TeamFontUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DetailUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
