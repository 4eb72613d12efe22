<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PoolSetup
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer. 
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.RandomSeedRB = New System.Windows.Forms.RadioButton
        Me.AdvantageSeedRB = New System.Windows.Forms.RadioButton
        Me.NumPoolComboBox = New System.Windows.Forms.ComboBox
        Me.NumRoundComboBox = New System.Windows.Forms.ComboBox
        Me.NextButton = New System.Windows.Forms.Button
        Me.BackButton = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.NumWinningTeamsComboBox = New System.Windows.Forms.ComboBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.WinPointsUpDown = New System.Windows.Forms.NumericUpDown
        Me.LossPointsUpDown = New System.Windows.Forms.NumericUpDown
        Me.TiePointsUpDown = New System.Windows.Forms.NumericUpDown
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.TieBreakComboBox = New System.Windows.Forms.ComboBox
        Me.PoolExpLabel = New System.Windows.Forms.Label
        Me.RoundExpLabel = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.WinPointsUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LossPointsUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TiePointsUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(40, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Number of Pools"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(32, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(104, 16)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Number of Rounds"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RandomSeedRB)
        Me.GroupBox2.Controls.Add(Me.AdvantageSeedRB)
        Me.GroupBox2.Location = New System.Drawing.Point(24, 88)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(376, 80)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Pool Seeding Options"
        '
        'RandomSeedRB
        '
        Me.RandomSeedRB.Location = New System.Drawing.Point(32, 48)
        Me.RandomSeedRB.Name = "RandomSeedRB"
        Me.RandomSeedRB.Size = New System.Drawing.Size(152, 24)
        Me.RandomSeedRB.TabIndex = 2
        Me.RandomSeedRB.Text = "Random"
        '
        'AdvantageSeedRB
        '
        Me.AdvantageSeedRB.Checked = True
        Me.AdvantageSeedRB.Location = New System.Drawing.Point(32, 24)
        Me.AdvantageSeedRB.Name = "AdvantageSeedRB"
        Me.AdvantageSeedRB.Size = New System.Drawing.Size(152, 24)
        Me.AdvantageSeedRB.TabIndex = 0
        Me.AdvantageSeedRB.TabStop = True
        Me.AdvantageSeedRB.Text = "Advantage "
        '
        'NumPoolComboBox
        '
        Me.NumPoolComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.NumPoolComboBox.Location = New System.Drawing.Point(136, 24)
        Me.NumPoolComboBox.Name = "NumPoolComboBox"
        Me.NumPoolComboBox.Size = New System.Drawing.Size(48, 21)
        Me.NumPoolComboBox.TabIndex = 5
        '
        'NumRoundComboBox
        '
        Me.NumRoundComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.NumRoundComboBox.Location = New System.Drawing.Point(136, 56)
        Me.NumRoundComboBox.Name = "NumRoundComboBox"
        Me.NumRoundComboBox.Size = New System.Drawing.Size(48, 21)
        Me.NumRoundComboBox.TabIndex = 6
        '
        'NextButton
        '
        Me.NextButton.Location = New System.Drawing.Point(304, 352)
        Me.NextButton.Name = "NextButton"
        Me.NextButton.Size = New System.Drawing.Size(72, 24)
        Me.NextButton.TabIndex = 7
        Me.NextButton.Text = "Next >>"
        '
        'BackButton
        '
        Me.BackButton.Location = New System.Drawing.Point(48, 352)
        Me.BackButton.Name = "BackButton"
        Me.BackButton.TabIndex = 8
        Me.BackButton.Text = "<< Back"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 24)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(192, 32)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Number of Teams From Each Pool To Graduate Into Elimination Bracket"
        '
        'NumWinningTeamsComboBox
        '
        Me.NumWinningTeamsComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.NumWinningTeamsComboBox.Location = New System.Drawing.Point(200, 24)
        Me.NumWinningTeamsComboBox.Name = "NumWinningTeamsComboBox"
        Me.NumWinningTeamsComboBox.Size = New System.Drawing.Size(48, 21)
        Me.NumWinningTeamsComboBox.TabIndex = 10
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.WinPointsUpDown)
        Me.GroupBox1.Controls.Add(Me.LossPointsUpDown)
        Me.GroupBox1.Controls.Add(Me.TiePointsUpDown)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.NumWinningTeamsComboBox)
        Me.GroupBox1.Controls.Add(Me.TieBreakComboBox)
        Me.GroupBox1.Location = New System.Drawing.Point(24, 176)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(376, 152)
        Me.GroupBox1.TabIndex = 11
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Pool Winner's"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(33, 110)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(136, 16)
        Me.Label8.TabIndex = 18
        Me.Label8.Text = "Tie Breaking Preference:"
        '
        'WinPointsUpDown
        '
        Me.WinPointsUpDown.Location = New System.Drawing.Point(200, 72)
        Me.WinPointsUpDown.Maximum = New Decimal(New Integer() {9, 0, 0, 0})
        Me.WinPointsUpDown.Name = "WinPointsUpDown"
        Me.WinPointsUpDown.Size = New System.Drawing.Size(32, 20)
        Me.WinPointsUpDown.TabIndex = 17
        Me.WinPointsUpDown.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'LossPointsUpDown
        '
        Me.LossPointsUpDown.Location = New System.Drawing.Point(272, 72)
        Me.LossPointsUpDown.Maximum = New Decimal(New Integer() {9, 0, 0, 0})
        Me.LossPointsUpDown.Name = "LossPointsUpDown"
        Me.LossPointsUpDown.Size = New System.Drawing.Size(32, 20)
        Me.LossPointsUpDown.TabIndex = 16
        '
        'TiePointsUpDown
        '
        Me.TiePointsUpDown.Location = New System.Drawing.Point(336, 72)
        Me.TiePointsUpDown.Maximum = New Decimal(New Integer() {9, 0, 0, 0})
        Me.TiePointsUpDown.Name = "TiePointsUpDown"
        Me.TiePointsUpDown.Size = New System.Drawing.Size(32, 20)
        Me.TiePointsUpDown.TabIndex = 15
        Me.TiePointsUpDown.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(168, 72)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(32, 16)
        Me.Label7.TabIndex = 14
        Me.Label7.Text = "Win:"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(312, 72)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(24, 16)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "Tie"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(240, 72)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(32, 16)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Loss:"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 64)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(168, 32)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "In order to interpret pool results you must assign points for each:"
        '
        'TieBreakComboBox
        '
        Me.TieBreakComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TieBreakComboBox.Items.AddRange(New Object() {"Most Points For", "Fewest Points Against"})
        Me.TieBreakComboBox.Location = New System.Drawing.Point(192, 107)
        Me.TieBreakComboBox.Name = "TieBreakComboBox"
        Me.TieBreakComboBox.Size = New System.Drawing.Size(120, 21)
        Me.TieBreakComboBox.TabIndex = 12
        '
        'PoolExpLabel
        '
        Me.PoolExpLabel.Location = New System.Drawing.Point(192, 24)
        Me.PoolExpLabel.Name = "PoolExpLabel"
        Me.PoolExpLabel.Size = New System.Drawing.Size(216, 24)
        Me.PoolExpLabel.TabIndex = 12
        '
        'RoundExpLabel
        '
        Me.RoundExpLabel.Location = New System.Drawing.Point(192, 56)
        Me.RoundExpLabel.Name = "RoundExpLabel"
        Me.RoundExpLabel.Size = New System.Drawing.Size(216, 32)
        Me.RoundExpLabel.TabIndex = 13
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(72, 128)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(224, 16)
        Me.Label9.TabIndex = 19
        Me.Label9.Text = "(Head 2 Head is always the 1st tiebreaker)"
        '
        'PoolSetup
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(424, 405)
        Me.ControlBox = False
        Me.Controls.Add(Me.RoundExpLabel)
        Me.Controls.Add(Me.PoolExpLabel)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.BackButton)
        Me.Controls.Add(Me.NextButton)
        Me.Controls.Add(Me.NumRoundComboBox)
        Me.Controls.Add(Me.NumPoolComboBox)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "PoolSetup"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Pool Setup"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.WinPointsUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LossPointsUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TiePointsUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents RandomSeedRB As System.Windows.Forms.RadioButton
    Friend WithEvents AdvantageSeedRB As System.Windows.Forms.RadioButton
    Friend WithEvents NextButton As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents BackButton As System.Windows.Forms.Button
    Friend WithEvents NumPoolComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents NumRoundComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents NumWinningTeamsComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents WinPointsUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents LossPointsUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents TiePointsUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents TieBreakComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents PoolExpLabel As System.Windows.Forms.Label
    Friend WithEvents RoundExpLabel As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
End Class
