Partial Class PlacementSummery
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

	Friend WithEvents BackButton As System.Windows.Forms.Button
	Friend WithEvents OKButton As System.Windows.Forms.Button
    Friend WithEvents MainMessageLabel As System.Windows.Forms.Label
    Friend WithEvents PhaseLabel As System.Windows.Forms.Label
    Friend WithEvents StepLabel As System.Windows.Forms.Label
    Friend WithEvents StartButton As System.Windows.Forms.Button
	Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents PlacementReportTextBox As System.Windows.Forms.RichTextBox
    Friend WithEvents AIMajorTitleLabel As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents AIMinorTitleLabel As System.Windows.Forms.Label
    Friend WithEvents TotalGamesLabel As System.Windows.Forms.Label
    Friend WithEvents PlacedGamesLabel As System.Windows.Forms.Label
    Friend WithEvents GameTotalTitleLabel As System.Windows.Forms.Label
    Friend WithEvents GameTitleLabel As System.Windows.Forms.Label
    Friend WithEvents EngineGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents EngineLabel As System.Windows.Forms.Label
    Friend WithEvents EngineStatusLabel As System.Windows.Forms.Label
    Friend WithEvents ViewBracketButton As System.Windows.Forms.Button
    Friend WithEvents ViewTimeslotsButton As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.OKButton = New System.Windows.Forms.Button
        Me.BackButton = New System.Windows.Forms.Button
        Me.MainMessageLabel = New System.Windows.Forms.Label
        Me.EngineGroupBox = New System.Windows.Forms.GroupBox
        Me.TotalGamesLabel = New System.Windows.Forms.Label
        Me.PlacedGamesLabel = New System.Windows.Forms.Label
        Me.GameTotalTitleLabel = New System.Windows.Forms.Label
        Me.GameTitleLabel = New System.Windows.Forms.Label
        Me.AIMinorTitleLabel = New System.Windows.Forms.Label
        Me.StartButton = New System.Windows.Forms.Button
        Me.PhaseLabel = New System.Windows.Forms.Label
        Me.StepLabel = New System.Windows.Forms.Label
        Me.AIMajorTitleLabel = New System.Windows.Forms.Label
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.PlacementReportTextBox = New System.Windows.Forms.RichTextBox
        Me.ViewBracketButton = New System.Windows.Forms.Button
        Me.EngineLabel = New System.Windows.Forms.Label
        Me.EngineStatusLabel = New System.Windows.Forms.Label
        Me.ViewTimeslotsButton = New System.Windows.Forms.Button
        Me.EngineGroupBox.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'OKButton
        '
        Me.OKButton.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.OKButton.Location = New System.Drawing.Point(392, 296)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(80, 24)
        Me.OKButton.TabIndex = 2
        Me.OKButton.Text = "Accept"
        '
        'BackButton
        '
        Me.BackButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BackButton.Location = New System.Drawing.Point(96, 296)
        Me.BackButton.Name = "BackButton"
        Me.BackButton.Size = New System.Drawing.Size(80, 23)
        Me.BackButton.TabIndex = 3
        Me.BackButton.Text = "<< Back"
        '
        'MainMessageLabel
        '
        Me.MainMessageLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MainMessageLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MainMessageLabel.Location = New System.Drawing.Point(8, 0)
        Me.MainMessageLabel.Name = "MainMessageLabel"
        Me.MainMessageLabel.Size = New System.Drawing.Size(592, 48)
        Me.MainMessageLabel.TabIndex = 6
        Me.MainMessageLabel.Text = "Press 'Start' to Generate Your Schedule"
        Me.MainMessageLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'EngineGroupBox
        '
        Me.EngineGroupBox.Controls.Add(Me.TotalGamesLabel)
        Me.EngineGroupBox.Controls.Add(Me.PlacedGamesLabel)
        Me.EngineGroupBox.Controls.Add(Me.GameTotalTitleLabel)
        Me.EngineGroupBox.Controls.Add(Me.GameTitleLabel)
        Me.EngineGroupBox.Controls.Add(Me.AIMinorTitleLabel)
        Me.EngineGroupBox.Controls.Add(Me.StartButton)
        Me.EngineGroupBox.Controls.Add(Me.PhaseLabel)
        Me.EngineGroupBox.Controls.Add(Me.StepLabel)
        Me.EngineGroupBox.Controls.Add(Me.AIMajorTitleLabel)
        Me.EngineGroupBox.Controls.Add(Me.ProgressBar1)
        Me.EngineGroupBox.Location = New System.Drawing.Point(0, 56)
        Me.EngineGroupBox.Name = "EngineGroupBox"
        Me.EngineGroupBox.Size = New System.Drawing.Size(248, 136)
        Me.EngineGroupBox.TabIndex = 7
        Me.EngineGroupBox.TabStop = False
        '
        'TotalGamesLabel
        '
        Me.TotalGamesLabel.BackColor = System.Drawing.Color.Gainsboro
        Me.TotalGamesLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TotalGamesLabel.Location = New System.Drawing.Point(165, 61)
        Me.TotalGamesLabel.Name = "TotalGamesLabel"
        Me.TotalGamesLabel.Size = New System.Drawing.Size(40, 16)
        Me.TotalGamesLabel.TabIndex = 44
        Me.TotalGamesLabel.Text = "0000"
        Me.TotalGamesLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PlacedGamesLabel
        '
        Me.PlacedGamesLabel.BackColor = System.Drawing.Color.Gainsboro
        Me.PlacedGamesLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PlacedGamesLabel.Location = New System.Drawing.Point(104, 61)
        Me.PlacedGamesLabel.Name = "PlacedGamesLabel"
        Me.PlacedGamesLabel.Size = New System.Drawing.Size(40, 16)
        Me.PlacedGamesLabel.TabIndex = 43
        Me.PlacedGamesLabel.Text = "0000"
        Me.PlacedGamesLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GameTotalTitleLabel
        '
        Me.GameTotalTitleLabel.Location = New System.Drawing.Point(148, 61)
        Me.GameTotalTitleLabel.Name = "GameTotalTitleLabel"
        Me.GameTotalTitleLabel.Size = New System.Drawing.Size(16, 16)
        Me.GameTotalTitleLabel.TabIndex = 42
        Me.GameTotalTitleLabel.Text = "of"
        '
        'GameTitleLabel
        '
        Me.GameTitleLabel.Location = New System.Drawing.Point(16, 61)
        Me.GameTitleLabel.Name = "GameTitleLabel"
        Me.GameTitleLabel.Size = New System.Drawing.Size(88, 16)
        Me.GameTitleLabel.TabIndex = 41
        Me.GameTitleLabel.Text = "Games Placed:"
        Me.GameTitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'AIMinorTitleLabel
        '
        Me.AIMinorTitleLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AIMinorTitleLabel.Location = New System.Drawing.Point(142, 24)
        Me.AIMinorTitleLabel.Name = "AIMinorTitleLabel"
        Me.AIMinorTitleLabel.Size = New System.Drawing.Size(16, 16)
        Me.AIMinorTitleLabel.TabIndex = 32
        Me.AIMinorTitleLabel.Text = "-"
        Me.AIMinorTitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'StartButton
        '
        Me.StartButton.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StartButton.Location = New System.Drawing.Point(48, 88)
        Me.StartButton.Name = "StartButton"
        Me.StartButton.Size = New System.Drawing.Size(152, 32)
        Me.StartButton.TabIndex = 30
        Me.StartButton.Text = "Start"
        '
        'PhaseLabel
        '
        Me.PhaseLabel.BackColor = System.Drawing.Color.Gainsboro
        Me.PhaseLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PhaseLabel.Location = New System.Drawing.Point(104, 24)
        Me.PhaseLabel.Name = "PhaseLabel"
        Me.PhaseLabel.Size = New System.Drawing.Size(40, 16)
        Me.PhaseLabel.TabIndex = 28
        Me.PhaseLabel.Text = "--"
        Me.PhaseLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'StepLabel
        '
        Me.StepLabel.BackColor = System.Drawing.Color.Gainsboro
        Me.StepLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.StepLabel.Location = New System.Drawing.Point(160, 24)
        Me.StepLabel.Name = "StepLabel"
        Me.StepLabel.Size = New System.Drawing.Size(48, 16)
        Me.StepLabel.TabIndex = 24
        Me.StepLabel.Text = "----"
        Me.StepLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'AIMajorTitleLabel
        '
        Me.AIMajorTitleLabel.Location = New System.Drawing.Point(24, 24)
        Me.AIMajorTitleLabel.Name = "AIMajorTitleLabel"
        Me.AIMajorTitleLabel.Size = New System.Drawing.Size(72, 16)
        Me.AIMajorTitleLabel.TabIndex = 20
        Me.AIMajorTitleLabel.Text = "A.I. Phase:"
        Me.AIMajorTitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(8, 46)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(232, 8)
        Me.ProgressBar1.TabIndex = 40
        Me.ProgressBar1.Visible = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.ViewTimeslotsButton)
        Me.GroupBox2.Controls.Add(Me.PlacementReportTextBox)
        Me.GroupBox2.Controls.Add(Me.ViewBracketButton)
        Me.GroupBox2.Location = New System.Drawing.Point(256, 56)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(344, 224)
        Me.GroupBox2.TabIndex = 8
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Placement Report"
        '
        'PlacementReportTextBox
        '
        Me.PlacementReportTextBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PlacementReportTextBox.Cursor = System.Windows.Forms.Cursors.No
        Me.PlacementReportTextBox.Location = New System.Drawing.Point(8, 16)
        Me.PlacementReportTextBox.Name = "PlacementReportTextBox"
        Me.PlacementReportTextBox.ReadOnly = True
        Me.PlacementReportTextBox.Size = New System.Drawing.Size(328, 176)
        Me.PlacementReportTextBox.TabIndex = 0
        Me.PlacementReportTextBox.Text = ""
        '
        'ViewBracketButton
        '
        Me.ViewBracketButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ViewBracketButton.Enabled = False
        Me.ViewBracketButton.Location = New System.Drawing.Point(8, 192)
        Me.ViewBracketButton.Name = "ViewBracketButton"
        Me.ViewBracketButton.Size = New System.Drawing.Size(136, 24)
        Me.ViewBracketButton.TabIndex = 11
        Me.ViewBracketButton.Text = "Pool && Bracket Viewer"
        '
        'EngineLabel
        '
        Me.EngineLabel.Location = New System.Drawing.Point(13, 56)
        Me.EngineLabel.Name = "EngineLabel"
        Me.EngineLabel.Size = New System.Drawing.Size(99, 16)
        Me.EngineLabel.TabIndex = 9
        Me.EngineLabel.Text = "Placement Engine"
        '
        'EngineStatusLabel
        '
        Me.EngineStatusLabel.AutoSize = True
        Me.EngineStatusLabel.Location = New System.Drawing.Point(104, 56)
        Me.EngineStatusLabel.Name = "EngineStatusLabel"
        Me.EngineStatusLabel.Size = New System.Drawing.Size(29, 16)
        Me.EngineStatusLabel.TabIndex = 10
        Me.EngineStatusLabel.Text = "- Idle"
        '
        'ViewTimeslotsButton
        '
        Me.ViewTimeslotsButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ViewTimeslotsButton.Enabled = False
        Me.ViewTimeslotsButton.Location = New System.Drawing.Point(200, 192)
        Me.ViewTimeslotsButton.Name = "ViewTimeslotsButton"
        Me.ViewTimeslotsButton.Size = New System.Drawing.Size(136, 24)
        Me.ViewTimeslotsButton.TabIndex = 12
        Me.ViewTimeslotsButton.Text = "Timeslot Report Viewer"
        '
        'PlacementSummery
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(608, 333)
        Me.ControlBox = False
        Me.Controls.Add(Me.EngineStatusLabel)
        Me.Controls.Add(Me.EngineLabel)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.EngineGroupBox)
        Me.Controls.Add(Me.MainMessageLabel)
        Me.Controls.Add(Me.BackButton)
        Me.Controls.Add(Me.OKButton)
        Me.Name = "PlacementSummery"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Automated Game Placement"
        Me.EngineGroupBox.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
