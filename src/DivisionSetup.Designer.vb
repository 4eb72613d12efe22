Partial Public Class DivisionSetup
	Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
	Friend WithEvents Label7 As System.Windows.Forms.Label
	Friend WithEvents Label6 As System.Windows.Forms.Label
	Friend WithEvents PoolRadioBt As System.Windows.Forms.RadioButton
	Friend WithEvents BracketRadioBt As System.Windows.Forms.RadioButton
	Friend WithEvents DivNameTextBox As System.Windows.Forms.TextBox
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents NextButton As System.Windows.Forms.Button
	Friend WithEvents BackButton As System.Windows.Forms.Button
	Friend WithEvents TeamCntUpDown As System.Windows.Forms.NumericUpDown
	Friend WithEvents PoolOnlyRB As System.Windows.Forms.RadioButton
	Friend WithEvents Label1 As System.Windows.Forms.Label

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.Label3 = New System.Windows.Forms.Label
		Me.GroupBox1 = New System.Windows.Forms.GroupBox
		Me.Label1 = New System.Windows.Forms.Label
		Me.PoolOnlyRB = New System.Windows.Forms.RadioButton
		Me.Label7 = New System.Windows.Forms.Label
		Me.Label6 = New System.Windows.Forms.Label
		Me.PoolRadioBt = New System.Windows.Forms.RadioButton
		Me.BracketRadioBt = New System.Windows.Forms.RadioButton
		Me.DivNameTextBox = New System.Windows.Forms.TextBox
		Me.Label2 = New System.Windows.Forms.Label
		Me.NextButton = New System.Windows.Forms.Button
		Me.BackButton = New System.Windows.Forms.Button
		Me.TeamCntUpDown = New System.Windows.Forms.NumericUpDown
		Me.GroupBox1.SuspendLayout()
		CType(Me.TeamCntUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'Label3
		'
		Me.Label3.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.Label3.Location = New System.Drawing.Point(8, 48)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(104, 16)
		Me.Label3.TabIndex = 25
		Me.Label3.Text = "Number Of Teams:"
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'GroupBox1
		'
		Me.GroupBox1.Controls.Add(Me.Label1)
		Me.GroupBox1.Controls.Add(Me.PoolOnlyRB)
		Me.GroupBox1.Controls.Add(Me.Label7)
		Me.GroupBox1.Controls.Add(Me.Label6)
		Me.GroupBox1.Controls.Add(Me.PoolRadioBt)
		Me.GroupBox1.Controls.Add(Me.BracketRadioBt)
		Me.GroupBox1.Location = New System.Drawing.Point(8, 96)
		Me.GroupBox1.Name = "GroupBox1"
		Me.GroupBox1.Size = New System.Drawing.Size(352, 112)
		Me.GroupBox1.TabIndex = 24
		Me.GroupBox1.TabStop = False
		Me.GroupBox1.Text = "Tournament Type"
		'
		'Label1
		'
		Me.Label1.Location = New System.Drawing.Point(144, 77)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(200, 19)
		Me.Label1.TabIndex = 24
		Me.Label1.Text = "[seed teams from pools into a bracket]"
		'
		'PoolOnlyRB
		'
		Me.PoolOnlyRB.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.PoolOnlyRB.Location = New System.Drawing.Point(16, 51)
		Me.PoolOnlyRB.Name = "PoolOnlyRB"
		Me.PoolOnlyRB.Size = New System.Drawing.Size(112, 19)
		Me.PoolOnlyRB.TabIndex = 7
		Me.PoolOnlyRB.Text = "Pool Play"
		'
		'Label7
		'
		Me.Label7.Location = New System.Drawing.Point(144, 55)
		Me.Label7.Name = "Label7"
		Me.Label7.Size = New System.Drawing.Size(200, 16)
		Me.Label7.TabIndex = 22
		Me.Label7.Text = "[guarantee 3 or more games per team]"
		'
		'Label6
		'
		Me.Label6.Location = New System.Drawing.Point(144, 32)
		Me.Label6.Name = "Label6"
		Me.Label6.Size = New System.Drawing.Size(184, 16)
		Me.Label6.TabIndex = 21
		Me.Label6.Text = "[guarantee 1 to 2 games per team]"
		'
		'PoolRadioBt
		'
		Me.PoolRadioBt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.PoolRadioBt.Location = New System.Drawing.Point(16, 73)
		Me.PoolRadioBt.Name = "PoolRadioBt"
		Me.PoolRadioBt.Size = New System.Drawing.Size(128, 24)
		Me.PoolRadioBt.TabIndex = 8
		Me.PoolRadioBt.TabStop = True
		Me.PoolRadioBt.Text = "Pool && Bracket"
		'
		'BracketRadioBt
		'
		Me.BracketRadioBt.Checked = True
		Me.BracketRadioBt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.BracketRadioBt.Location = New System.Drawing.Point(16, 24)
		Me.BracketRadioBt.Name = "BracketRadioBt"
		Me.BracketRadioBt.Size = New System.Drawing.Size(80, 24)
		Me.BracketRadioBt.TabIndex = 6
		Me.BracketRadioBt.TabStop = True
		Me.BracketRadioBt.Text = "Bracket"
		'
		'DivNameTextBox
		'
		Me.DivNameTextBox.Location = New System.Drawing.Point(112, 16)
		Me.DivNameTextBox.Name = "DivNameTextBox"
		Me.DivNameTextBox.Size = New System.Drawing.Size(200, 20)
		Me.DivNameTextBox.TabIndex = 1
		Me.DivNameTextBox.Text = ""
		'
		'Label2
		'
		Me.Label2.Location = New System.Drawing.Point(16, 16)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(80, 16)
		Me.Label2.TabIndex = 21
		Me.Label2.Text = "Division Name:"
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'NextButton
		'
		Me.NextButton.Location = New System.Drawing.Point(256, 224)
		Me.NextButton.Name = "NextButton"
		Me.NextButton.TabIndex = 9
		Me.NextButton.Text = "Next >>"
		'
		'BackButton
		'
		Me.BackButton.Location = New System.Drawing.Point(40, 224)
		Me.BackButton.Name = "BackButton"
		Me.BackButton.TabIndex = 28
		Me.BackButton.Text = "<< Back"
		'
		'TeamCntUpDown
		'
		Me.TeamCntUpDown.Location = New System.Drawing.Point(120, 48)
		Me.TeamCntUpDown.Maximum = New Decimal(New Integer() {256, 0, 0, 0})
		Me.TeamCntUpDown.Minimum = New Decimal(New Integer() {3, 0, 0, 0})
		Me.TeamCntUpDown.Name = "TeamCntUpDown"
		Me.TeamCntUpDown.Size = New System.Drawing.Size(48, 20)
		Me.TeamCntUpDown.TabIndex = 2
		Me.TeamCntUpDown.Value = New Decimal(New Integer() {3, 0, 0, 0})
		'
		'DivisionSetup
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.ClientSize = New System.Drawing.Size(378, 271)
		Me.ControlBox = False
		Me.Controls.Add(Me.TeamCntUpDown)
		Me.Controls.Add(Me.BackButton)
		Me.Controls.Add(Me.NextButton)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.GroupBox1)
		Me.Controls.Add(Me.DivNameTextBox)
		Me.Controls.Add(Me.Label2)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Name = "DivisionSetup"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Division Setup"
		Me.GroupBox1.ResumeLayout(False)
		CType(Me.TeamCntUpDown, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub

End Class
