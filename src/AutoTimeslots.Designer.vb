Partial Class AutoTimeslots
	Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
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

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(AutoTimeslots))
		Me.PictureBox1 = New System.Windows.Forms.PictureBox
		Me.FieldListBox = New System.Windows.Forms.ComboBox
		Me.GroupBox1 = New System.Windows.Forms.GroupBox
		Me.Label4 = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.MonthCalendar1 = New System.Windows.Forms.MonthCalendar
		Me.SlotCountLabel = New System.Windows.Forms.Label
		Me.AxDTPicker1 = New System.Windows.Forms.DateTimePicker
		Me.AxDTPicker2 = New System.Windows.Forms.DateTimePicker
		Me.HintLabel = New System.Windows.Forms.Label
		Me.Panel2 = New System.Windows.Forms.Panel
		Me.FieldOpenGrid = New AxMSFlexGridLib.AxMSFlexGrid
		Me.RemoveButton = New System.Windows.Forms.Button
		Me.AddButton = New System.Windows.Forms.Button
		Me.BackButton = New System.Windows.Forms.Button
		Me.NextButton = New System.Windows.Forms.Button
		Me.GroupBox2 = New System.Windows.Forms.GroupBox
		Me.ReqLabel = New System.Windows.Forms.Label
		Me.TotalLabel = New System.Windows.Forms.Label
		Me.Label3 = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.GroupBox1.SuspendLayout()
		Me.Panel2.SuspendLayout()
		CType(Me.FieldOpenGrid, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.GroupBox2.SuspendLayout()
		Me.SuspendLayout()
		'
		'PictureBox1
		'
		Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
		Me.PictureBox1.Location = New System.Drawing.Point(216, 78)
		Me.PictureBox1.Name = "PictureBox1"
		Me.PictureBox1.Size = New System.Drawing.Size(72, 264)
		Me.PictureBox1.TabIndex = 41
		Me.PictureBox1.TabStop = False
		'
		'FieldListBox
		'
		Me.FieldListBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.FieldListBox.Location = New System.Drawing.Point(344, 86)
		Me.FieldListBox.Name = "FieldListBox"
		Me.FieldListBox.Size = New System.Drawing.Size(184, 21)
		Me.FieldListBox.TabIndex = 40
		'
		'GroupBox1
		'
		Me.GroupBox1.Controls.Add(Me.Label4)
		Me.GroupBox1.Controls.Add(Me.Label2)
		Me.GroupBox1.Controls.Add(Me.MonthCalendar1)
		Me.GroupBox1.Controls.Add(Me.SlotCountLabel)
		Me.GroupBox1.Controls.Add(Me.AxDTPicker1)
		Me.GroupBox1.Controls.Add(Me.AxDTPicker2)
		Me.GroupBox1.Location = New System.Drawing.Point(8, 86)
		Me.GroupBox1.Name = "GroupBox1"
		Me.GroupBox1.Size = New System.Drawing.Size(208, 282)
		Me.GroupBox1.TabIndex = 38
		Me.GroupBox1.TabStop = False
		Me.GroupBox1.Text = "Define New Playing Area Times"
		'
		'Label4
		'
		Me.Label4.Location = New System.Drawing.Point(40, 200)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(40, 16)
		Me.Label4.TabIndex = 13
		Me.Label4.Text = "From:"
		'
		'Label2
		'
		Me.Label2.Location = New System.Drawing.Point(40, 240)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(40, 16)
		Me.Label2.TabIndex = 12
		Me.Label2.Text = "To:"
		'
		'MonthCalendar1
		'
		Me.MonthCalendar1.Location = New System.Drawing.Point(8, 24)
		Me.MonthCalendar1.Name = "MonthCalendar1"
		Me.MonthCalendar1.ShowToday = False
		Me.MonthCalendar1.ShowTodayCircle = False
		Me.MonthCalendar1.TabIndex = 11
		'
		'SlotCountLabel
		'
		Me.SlotCountLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.SlotCountLabel.Location = New System.Drawing.Point(80, 224)
		Me.SlotCountLabel.Name = "SlotCountLabel"
		Me.SlotCountLabel.Size = New System.Drawing.Size(96, 16)
		Me.SlotCountLabel.TabIndex = 25
		Me.SlotCountLabel.Text = "Time Slots:   0"
		Me.SlotCountLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'AxDTPicker1
		'
		Me.AxDTPicker1.Format = System.Windows.Forms.DateTimePickerFormat.Time
		Me.AxDTPicker1.Location = New System.Drawing.Point(80, 200)
		Me.AxDTPicker1.Name = "AxDTPicker1"
		Me.AxDTPicker1.ShowUpDown = True
		Me.AxDTPicker1.Size = New System.Drawing.Size(96, 20)
		Me.AxDTPicker1.TabIndex = 36
		Me.AxDTPicker1.Value = New Date(2004, 6, 22, 0, 0, 0, 0)
		'
		'AxDTPicker2
		'
		Me.AxDTPicker2.Format = System.Windows.Forms.DateTimePickerFormat.Time
		Me.AxDTPicker2.Location = New System.Drawing.Point(80, 240)
		Me.AxDTPicker2.Name = "AxDTPicker2"
		Me.AxDTPicker2.ShowUpDown = True
		Me.AxDTPicker2.Size = New System.Drawing.Size(96, 20)
		Me.AxDTPicker2.TabIndex = 37
		Me.AxDTPicker2.Value = New Date(2004, 6, 22, 0, 0, 0, 0)
		'
		'HintLabel
		'
		Me.HintLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.HintLabel.Location = New System.Drawing.Point(24, 8)
		Me.HintLabel.Name = "HintLabel"
		Me.HintLabel.Size = New System.Drawing.Size(568, 56)
		Me.HintLabel.TabIndex = 37
		Me.HintLabel.Text = "Create Time Slots For This Division"
		Me.HintLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'Panel2
		'
		Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Panel2.Controls.Add(Me.FieldOpenGrid)
		Me.Panel2.Controls.Add(Me.RemoveButton)
		Me.Panel2.Location = New System.Drawing.Point(304, 110)
		Me.Panel2.Name = "Panel2"
		Me.Panel2.Size = New System.Drawing.Size(304, 240)
		Me.Panel2.TabIndex = 36
		'
		'FieldOpenGrid
		'
		Me.FieldOpenGrid.ContainingControl = Me
		Me.FieldOpenGrid.Location = New System.Drawing.Point(0, 0)
		Me.FieldOpenGrid.Name = "FieldOpenGrid"
		Me.FieldOpenGrid.OcxState = CType(resources.GetObject("FieldOpenGrid.OcxState"), System.Windows.Forms.AxHost.State)
		Me.FieldOpenGrid.Size = New System.Drawing.Size(304, 208)
		Me.FieldOpenGrid.TabIndex = 31
		'
		'RemoveButton
		'
		Me.RemoveButton.Location = New System.Drawing.Point(224, 208)
		Me.RemoveButton.Name = "RemoveButton"
		Me.RemoveButton.Size = New System.Drawing.Size(72, 24)
		Me.RemoveButton.TabIndex = 32
		Me.RemoveButton.Text = "Remove"
		'
		'AddButton
		'
		Me.AddButton.Location = New System.Drawing.Point(288, 86)
		Me.AddButton.Name = "AddButton"
		Me.AddButton.Size = New System.Drawing.Size(56, 24)
		Me.AddButton.TabIndex = 35
		Me.AddButton.Text = "Add To"
		'
		'BackButton
		'
		Me.BackButton.Location = New System.Drawing.Point(88, 408)
		Me.BackButton.Name = "BackButton"
		Me.BackButton.Size = New System.Drawing.Size(88, 24)
		Me.BackButton.TabIndex = 43
		Me.BackButton.Text = "<< Back"
		'
		'NextButton
		'
		Me.NextButton.Location = New System.Drawing.Point(416, 416)
		Me.NextButton.Name = "NextButton"
		Me.NextButton.Size = New System.Drawing.Size(88, 24)
		Me.NextButton.TabIndex = 42
		Me.NextButton.Text = "Next >>"
		'
		'GroupBox2
		'
		Me.GroupBox2.Controls.Add(Me.ReqLabel)
		Me.GroupBox2.Controls.Add(Me.TotalLabel)
		Me.GroupBox2.Controls.Add(Me.Label3)
		Me.GroupBox2.Controls.Add(Me.Label1)
		Me.GroupBox2.Location = New System.Drawing.Point(328, 352)
		Me.GroupBox2.Name = "GroupBox2"
		Me.GroupBox2.Size = New System.Drawing.Size(248, 40)
		Me.GroupBox2.TabIndex = 44
		Me.GroupBox2.TabStop = False
		Me.GroupBox2.Text = "Time Slot Summary"
		'
		'ReqLabel
		'
		Me.ReqLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.ReqLabel.Location = New System.Drawing.Point(72, 16)
		Me.ReqLabel.Name = "ReqLabel"
		Me.ReqLabel.Size = New System.Drawing.Size(56, 16)
		Me.ReqLabel.TabIndex = 3
		Me.ReqLabel.Text = "0"
		'
		'TotalLabel
		'
		Me.TotalLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.TotalLabel.Location = New System.Drawing.Point(176, 16)
		Me.TotalLabel.Name = "TotalLabel"
		Me.TotalLabel.Size = New System.Drawing.Size(56, 16)
		Me.TotalLabel.TabIndex = 2
		Me.TotalLabel.Text = "0"
		'
		'Label3
		'
		Me.Label3.Location = New System.Drawing.Point(144, 16)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(40, 16)
		Me.Label3.TabIndex = 1
		Me.Label3.Text = "Total:"
		'
		'Label1
		'
		Me.Label1.Location = New System.Drawing.Point(16, 16)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(56, 16)
		Me.Label1.TabIndex = 0
		Me.Label1.Text = "Required:"
		'
		'AutoTimeslots
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.ClientSize = New System.Drawing.Size(624, 453)
		Me.Controls.Add(Me.GroupBox2)
		Me.Controls.Add(Me.BackButton)
		Me.Controls.Add(Me.NextButton)
		Me.Controls.Add(Me.PictureBox1)
		Me.Controls.Add(Me.FieldListBox)
		Me.Controls.Add(Me.GroupBox1)
		Me.Controls.Add(Me.HintLabel)
		Me.Controls.Add(Me.Panel2)
		Me.Controls.Add(Me.AddButton)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Name = "AutoTimeslots"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Standard Time Slot Definition"
		Me.GroupBox1.ResumeLayout(False)
		Me.Panel2.ResumeLayout(False)
		CType(Me.FieldOpenGrid, System.ComponentModel.ISupportInitialize).EndInit()
		Me.GroupBox2.ResumeLayout(False)
		Me.ResumeLayout(False)

    End Sub
	Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
	Friend WithEvents FieldListBox As System.Windows.Forms.ComboBox
	Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents MonthCalendar1 As System.Windows.Forms.MonthCalendar
	Friend WithEvents SlotCountLabel As System.Windows.Forms.Label
	Friend WithEvents AxDTPicker1 As System.Windows.Forms.DateTimePicker
	Friend WithEvents AxDTPicker2 As System.Windows.Forms.DateTimePicker
	Friend WithEvents HintLabel As System.Windows.Forms.Label
	Friend WithEvents Panel2 As System.Windows.Forms.Panel
	Friend WithEvents FieldOpenGrid As AxMSFlexGridLib.AxMSFlexGrid
	Friend WithEvents RemoveButton As System.Windows.Forms.Button
	Friend WithEvents AddButton As System.Windows.Forms.Button
	Friend WithEvents BackButton As System.Windows.Forms.Button
	Friend WithEvents NextButton As System.Windows.Forms.Button
	Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents TotalLabel As System.Windows.Forms.Label
	Friend WithEvents ReqLabel As System.Windows.Forms.Label
#End Region
End Class
