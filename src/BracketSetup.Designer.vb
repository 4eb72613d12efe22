Partial Class BracketSetup
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents BackButton As System.Windows.Forms.Button
    Friend WithEvents NextButton As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents MultilevelARB As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents DoubleEliminationRB As System.Windows.Forms.RadioButton
    Friend WithEvents SingleElimRB As System.Windows.Forms.RadioButton
    Friend WithEvents RandomSeedRB As System.Windows.Forms.RadioButton
    Friend WithEvents SeedRepelRB As System.Windows.Forms.RadioButton
    Friend WithEvents HomeOnTopRB As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents DrawHomeGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents AdvantageSeedRB As System.Windows.Forms.RadioButton
    Friend WithEvents IntroLabel As System.Windows.Forms.Label
    Friend WithEvents Do3rdSingleCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ConsBracketUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents SelectSeedingGroupBox As System.Windows.Forms.GroupBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.BackButton = New System.Windows.Forms.Button
        Me.NextButton = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.ConsBracketUpDown = New System.Windows.Forms.NumericUpDown
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Do3rdSingleCheckBox = New System.Windows.Forms.CheckBox
        Me.MultilevelARB = New System.Windows.Forms.RadioButton
        Me.DoubleEliminationRB = New System.Windows.Forms.RadioButton
        Me.SingleElimRB = New System.Windows.Forms.RadioButton
        Me.SelectSeedingGroupBox = New System.Windows.Forms.GroupBox
        Me.DrawHomeGroupBox = New System.Windows.Forms.GroupBox
        Me.SeedRepelRB = New System.Windows.Forms.RadioButton
        Me.HomeOnTopRB = New System.Windows.Forms.RadioButton
        Me.RandomSeedRB = New System.Windows.Forms.RadioButton
        Me.AdvantageSeedRB = New System.Windows.Forms.RadioButton
        Me.IntroLabel = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        CType(Me.ConsBracketUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SelectSeedingGroupBox.SuspendLayout()
        Me.DrawHomeGroupBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'BackButton
        '
        Me.BackButton.Location = New System.Drawing.Point(40, 344)
        Me.BackButton.Name = "BackButton"
        Me.BackButton.Size = New System.Drawing.Size(80, 23)
        Me.BackButton.TabIndex = 0
        Me.BackButton.Text = "<< Back"
        '
        'NextButton
        '
        Me.NextButton.Location = New System.Drawing.Point(296, 344)
        Me.NextButton.Name = "NextButton"
        Me.NextButton.Size = New System.Drawing.Size(80, 23)
        Me.NextButton.TabIndex = 1
        Me.NextButton.Text = "Next >>"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.ConsBracketUpDown)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Do3rdSingleCheckBox)
        Me.GroupBox1.Controls.Add(Me.MultilevelARB)
        Me.GroupBox1.Controls.Add(Me.DoubleEliminationRB)
        Me.GroupBox1.Controls.Add(Me.SingleElimRB)
        Me.GroupBox1.Location = New System.Drawing.Point(24, 40)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(384, 224)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Bracket Type"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(208, 140)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(136, 16)
        Me.Label4.TabIndex = 16
        Me.Label4.Text = "Consolation Brackets"
        Me.Label4.Visible = False
        '
        'ConsBracketUpDown
        '
        Me.ConsBracketUpDown.Enabled = False
        Me.ConsBracketUpDown.Location = New System.Drawing.Point(176, 136)
        Me.ConsBracketUpDown.Maximum = New Decimal(New Integer() {4, 0, 0, 0})
        Me.ConsBracketUpDown.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ConsBracketUpDown.Name = "ConsBracketUpDown"
        Me.ConsBracketUpDown.Size = New System.Drawing.Size(32, 20)
        Me.ConsBracketUpDown.TabIndex = 15
        Me.ConsBracketUpDown.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ConsBracketUpDown.Visible = False
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(56, 104)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(280, 32)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "All teams not eliminated have a chance to place 1st. Teams must lose twice to be " & _
            "eliminated. "
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(56, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(184, 16)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "This is the standard playoff bracket."
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(56, 160)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(296, 48)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "This type has a consolation bracket. So a team must lose twice to be eliminated. H" & _
            "owever, after the first loss the team may only compete for 3rd place."
        '
        'Do3rdSingleCheckBox
        '
        Me.Do3rdSingleCheckBox.Location = New System.Drawing.Point(176, 32)
        Me.Do3rdSingleCheckBox.Name = "Do3rdSingleCheckBox"
        Me.Do3rdSingleCheckBox.Size = New System.Drawing.Size(184, 16)
        Me.Do3rdSingleCheckBox.TabIndex = 10
        Me.Do3rdSingleCheckBox.Text = "add a game for 3rd && 4th place"
        '
        'MultilevelARB
        '
        Me.MultilevelARB.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MultilevelARB.Location = New System.Drawing.Point(32, 136)
        Me.MultilevelARB.Name = "MultilevelARB"
        Me.MultilevelARB.Size = New System.Drawing.Size(136, 21)
        Me.MultilevelARB.TabIndex = 8
        Me.MultilevelARB.Text = "Tiered Elimination"
        '
        'DoubleEliminationRB
        '
        Me.DoubleEliminationRB.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DoubleEliminationRB.Location = New System.Drawing.Point(32, 80)
        Me.DoubleEliminationRB.Name = "DoubleEliminationRB"
        Me.DoubleEliminationRB.Size = New System.Drawing.Size(144, 16)
        Me.DoubleEliminationRB.TabIndex = 7
        Me.DoubleEliminationRB.Text = "Double Elimination"
        '
        'SingleElimRB
        '
        Me.SingleElimRB.Checked = True
        Me.SingleElimRB.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SingleElimRB.Location = New System.Drawing.Point(32, 29)
        Me.SingleElimRB.Name = "SingleElimRB"
        Me.SingleElimRB.Size = New System.Drawing.Size(136, 24)
        Me.SingleElimRB.TabIndex = 6
        Me.SingleElimRB.TabStop = True
        Me.SingleElimRB.Text = "Single Elimination"
        '
        'SelectSeedingGroupBox
        '
        Me.SelectSeedingGroupBox.Controls.Add(Me.DrawHomeGroupBox)
        Me.SelectSeedingGroupBox.Controls.Add(Me.RandomSeedRB)
        Me.SelectSeedingGroupBox.Controls.Add(Me.AdvantageSeedRB)
        Me.SelectSeedingGroupBox.Location = New System.Drawing.Point(24, 264)
        Me.SelectSeedingGroupBox.Name = "SelectSeedingGroupBox"
        Me.SelectSeedingGroupBox.Size = New System.Drawing.Size(384, 72)
        Me.SelectSeedingGroupBox.TabIndex = 3
        Me.SelectSeedingGroupBox.TabStop = False
        Me.SelectSeedingGroupBox.Text = "Bracket Seeding"
        '
        'DrawHomeGroupBox
        '
        Me.DrawHomeGroupBox.Controls.Add(Me.SeedRepelRB)
        Me.DrawHomeGroupBox.Controls.Add(Me.HomeOnTopRB)
        Me.DrawHomeGroupBox.Location = New System.Drawing.Point(162, 11)
        Me.DrawHomeGroupBox.Name = "DrawHomeGroupBox"
        Me.DrawHomeGroupBox.Size = New System.Drawing.Size(210, 52)
        Me.DrawHomeGroupBox.TabIndex = 3
        Me.DrawHomeGroupBox.TabStop = False
        Me.DrawHomeGroupBox.Text = "Appearance"
        '
        'SeedRepelRB
        '
        Me.SeedRepelRB.Checked = True
        Me.SeedRepelRB.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SeedRepelRB.Location = New System.Drawing.Point(16, 30)
        Me.SeedRepelRB.Name = "SeedRepelRB"
        Me.SeedRepelRB.Size = New System.Drawing.Size(192, 16)
        Me.SeedRepelRB.TabIndex = 1
        Me.SeedRepelRB.TabStop = True
        Me.SeedRepelRB.Text = "Closest Seeded Teams Furthest Away "
        '
        'HomeOnTopRB
        '
        Me.HomeOnTopRB.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HomeOnTopRB.Location = New System.Drawing.Point(16, 14)
        Me.HomeOnTopRB.Name = "HomeOnTopRB"
        Me.HomeOnTopRB.Size = New System.Drawing.Size(192, 16)
        Me.HomeOnTopRB.TabIndex = 0
        Me.HomeOnTopRB.Text = "Highest Seeds [Home Team] On Top"
        '
        'RandomSeedRB
        '
        Me.RandomSeedRB.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RandomSeedRB.Location = New System.Drawing.Point(32, 40)
        Me.RandomSeedRB.Name = "RandomSeedRB"
        Me.RandomSeedRB.Size = New System.Drawing.Size(152, 16)
        Me.RandomSeedRB.TabIndex = 2
        Me.RandomSeedRB.Text = "Random"
        '
        'AdvantageSeedRB
        '
        Me.AdvantageSeedRB.Checked = True
        Me.AdvantageSeedRB.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AdvantageSeedRB.Location = New System.Drawing.Point(32, 16)
        Me.AdvantageSeedRB.Name = "AdvantageSeedRB"
        Me.AdvantageSeedRB.Size = New System.Drawing.Size(152, 24)
        Me.AdvantageSeedRB.TabIndex = 0
        Me.AdvantageSeedRB.TabStop = True
        Me.AdvantageSeedRB.Text = "Advantage "
        '
        'IntroLabel
        '
        Me.IntroLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IntroLabel.Location = New System.Drawing.Point(32, 8)
        Me.IntroLabel.Name = "IntroLabel"
        Me.IntroLabel.Size = New System.Drawing.Size(264, 24)
        Me.IntroLabel.TabIndex = 4
        Me.IntroLabel.Text = "Options After Pool Play..."
        '
        'BracketSetup
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(426, 383)
        Me.ControlBox = False
        Me.Controls.Add(Me.IntroLabel)
        Me.Controls.Add(Me.SelectSeedingGroupBox)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.NextButton)
        Me.Controls.Add(Me.BackButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "BracketSetup"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Bracket Setup"
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.ConsBracketUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SelectSeedingGroupBox.ResumeLayout(False)
        Me.DrawHomeGroupBox.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
