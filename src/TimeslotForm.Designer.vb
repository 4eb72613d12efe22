<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TimeslotForm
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
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents NextButton As System.Windows.Forms.Button
    Friend WithEvents BackButton As System.Windows.Forms.Button
    Friend WithEvents FieldOpenGrid As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents WinnerRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents MonthCalendar1 As System.Windows.Forms.MonthCalendar
    Friend WithEvents SlotCountLabel As System.Windows.Forms.Label
    Friend WithEvents LooserRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents RoundListBox As System.Windows.Forms.ComboBox
    Friend WithEvents FieldListBox As System.Windows.Forms.ComboBox
    Friend WithEvents WinReqLabel As System.Windows.Forms.Label
    Friend WithEvents ConReqLabel As System.Windows.Forms.Label
    Friend WithEvents RoundSummeryLabel As System.Windows.Forms.Label
    Friend WithEvents ConAvailLabel As System.Windows.Forms.Label
    Friend WithEvents ConTitleLablel As System.Windows.Forms.Label
    Friend WithEvents AddButton As System.Windows.Forms.Button
    Friend WithEvents WinAvailLabel As System.Windows.Forms.Label
    Friend WithEvents RemoveButton As System.Windows.Forms.Button
    Friend WithEvents PoolRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents PoolReqLabel As System.Windows.Forms.Label
    Friend WithEvents PoolAvailLabel As System.Windows.Forms.Label
    Friend WithEvents PoolTitleLablel As System.Windows.Forms.Label
    Friend WithEvents WinTitleLabel As System.Windows.Forms.Label
    Friend WithEvents HintLabel As System.Windows.Forms.Label
    Friend WithEvents NextRoundButton As System.Windows.Forms.Button
    Friend WithEvents AxDTPicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents AxDTPicker2 As System.Windows.Forms.DateTimePicker

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(TimeslotForm))
        Me.NextButton = New System.Windows.Forms.Button
        Me.BackButton = New System.Windows.Forms.Button
        Me.AddButton = New System.Windows.Forms.Button
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.FieldOpenGrid = New AxMSFlexGridLib.AxMSFlexGrid
        Me.RemoveButton = New System.Windows.Forms.Button
        Me.HintLabel = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.PoolRadioButton = New System.Windows.Forms.RadioButton
        Me.WinnerRadioButton = New System.Windows.Forms.RadioButton
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.MonthCalendar1 = New System.Windows.Forms.MonthCalendar
        Me.SlotCountLabel = New System.Windows.Forms.Label
        Me.LooserRadioButton = New System.Windows.Forms.RadioButton
        Me.Label5 = New System.Windows.Forms.Label
        Me.AxDTPicker1 = New System.Windows.Forms.DateTimePicker
        Me.AxDTPicker2 = New System.Windows.Forms.DateTimePicker
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.PoolReqLabel = New System.Windows.Forms.Label
        Me.PoolAvailLabel = New System.Windows.Forms.Label
        Me.PoolTitleLablel = New System.Windows.Forms.Label
        Me.RoundSummeryLabel = New System.Windows.Forms.Label
        Me.WinReqLabel = New System.Windows.Forms.Label
        Me.WinAvailLabel = New System.Windows.Forms.Label
        Me.ConReqLabel = New System.Windows.Forms.Label
        Me.ConAvailLabel = New System.Windows.Forms.Label
        Me.ConTitleLablel = New System.Windows.Forms.Label
        Me.WinTitleLabel = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.RoundListBox = New System.Windows.Forms.ComboBox
        Me.FieldListBox = New System.Windows.Forms.ComboBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.NextRoundButton = New System.Windows.Forms.Button
        Me.Panel2.SuspendLayout()
        CType(Me.FieldOpenGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'NextButton
        '
        Me.NextButton.Location = New System.Drawing.Point(440, 432)
        Me.NextButton.Name = "NextButton"
        Me.NextButton.Size = New System.Drawing.Size(88, 24)
        Me.NextButton.TabIndex = 11
        Me.NextButton.Text = "Next >>"
        '
        'BackButton
        '
        Me.BackButton.Location = New System.Drawing.Point(128, 432)
        Me.BackButton.Name = "BackButton"
        Me.BackButton.Size = New System.Drawing.Size(88, 24)
        Me.BackButton.TabIndex = 12
        Me.BackButton.Text = "<< Back"
        '
        'AddButton
        '
        Me.AddButton.Location = New System.Drawing.Point(296, 64)
        Me.AddButton.Name = "AddButton"
        Me.AddButton.Size = New System.Drawing.Size(56, 24)
        Me.AddButton.TabIndex = 13
        Me.AddButton.Text = "Add To"
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel2.Controls.Add(Me.FieldOpenGrid)
        Me.Panel2.Controls.Add(Me.RemoveButton)
        Me.Panel2.Location = New System.Drawing.Point(312, 88)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(304, 240)
        Me.Panel2.TabIndex = 23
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
        'HintLabel
        '
        Me.HintLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HintLabel.Location = New System.Drawing.Point(16, 0)
        Me.HintLabel.Name = "HintLabel"
        Me.HintLabel.Size = New System.Drawing.Size(568, 56)
        Me.HintLabel.TabIndex = 24
        Me.HintLabel.Text = "Create Time Slots For Each Tournament Round"
        Me.HintLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.PoolRadioButton)
        Me.GroupBox1.Controls.Add(Me.WinnerRadioButton)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.MonthCalendar1)
        Me.GroupBox1.Controls.Add(Me.SlotCountLabel)
        Me.GroupBox1.Controls.Add(Me.LooserRadioButton)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.AxDTPicker1)
        Me.GroupBox1.Controls.Add(Me.AxDTPicker2)
        Me.GroupBox1.Location = New System.Drawing.Point(16, 64)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(208, 328)
        Me.GroupBox1.TabIndex = 25
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Define New Playing Area Times"
        '
        'PoolRadioButton
        '
        Me.PoolRadioButton.Location = New System.Drawing.Point(72, 272)
        Me.PoolRadioButton.Name = "PoolRadioButton"
        Me.PoolRadioButton.Size = New System.Drawing.Size(72, 16)
        Me.PoolRadioButton.TabIndex = 30
        Me.PoolRadioButton.Text = "Pool Play"
        '
        'WinnerRadioButton
        '
        Me.WinnerRadioButton.Checked = True
        Me.WinnerRadioButton.Location = New System.Drawing.Point(72, 288)
        Me.WinnerRadioButton.Name = "WinnerRadioButton"
        Me.WinnerRadioButton.Size = New System.Drawing.Size(112, 16)
        Me.WinnerRadioButton.TabIndex = 28
        Me.WinnerRadioButton.TabStop = True
        Me.WinnerRadioButton.Text = "Winner's Bracket"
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
        'LooserRadioButton
        '
        Me.LooserRadioButton.Location = New System.Drawing.Point(72, 304)
        Me.LooserRadioButton.Name = "LooserRadioButton"
        Me.LooserRadioButton.Size = New System.Drawing.Size(128, 16)
        Me.LooserRadioButton.TabIndex = 29
        Me.LooserRadioButton.Text = "Consolation Bracket"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 272)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(64, 40)
        Me.Label5.TabIndex = 25
        Me.Label5.Text = "Define This Time For"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.PoolReqLabel)
        Me.GroupBox3.Controls.Add(Me.PoolAvailLabel)
        Me.GroupBox3.Controls.Add(Me.PoolTitleLablel)
        Me.GroupBox3.Controls.Add(Me.RoundSummeryLabel)
        Me.GroupBox3.Controls.Add(Me.WinReqLabel)
        Me.GroupBox3.Controls.Add(Me.WinAvailLabel)
        Me.GroupBox3.Controls.Add(Me.ConReqLabel)
        Me.GroupBox3.Controls.Add(Me.ConAvailLabel)
        Me.GroupBox3.Controls.Add(Me.ConTitleLablel)
        Me.GroupBox3.Controls.Add(Me.WinTitleLabel)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GroupBox3.Location = New System.Drawing.Point(312, 328)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(304, 88)
        Me.GroupBox3.TabIndex = 31
        Me.GroupBox3.TabStop = False
        '
        'PoolReqLabel
        '
        Me.PoolReqLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PoolReqLabel.ForeColor = System.Drawing.Color.Black
        Me.PoolReqLabel.Location = New System.Drawing.Point(128, 64)
        Me.PoolReqLabel.Name = "PoolReqLabel"
        Me.PoolReqLabel.Size = New System.Drawing.Size(32, 16)
        Me.PoolReqLabel.TabIndex = 47
        Me.PoolReqLabel.Text = "0000"
        Me.PoolReqLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PoolAvailLabel
        '
        Me.PoolAvailLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PoolAvailLabel.ForeColor = System.Drawing.Color.Black
        Me.PoolAvailLabel.Location = New System.Drawing.Point(128, 40)
        Me.PoolAvailLabel.Name = "PoolAvailLabel"
        Me.PoolAvailLabel.Size = New System.Drawing.Size(32, 16)
        Me.PoolAvailLabel.TabIndex = 46
        Me.PoolAvailLabel.Text = "0"
        Me.PoolAvailLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PoolTitleLablel
        '
        Me.PoolTitleLablel.ForeColor = System.Drawing.Color.Black
        Me.PoolTitleLablel.Location = New System.Drawing.Point(120, 16)
        Me.PoolTitleLablel.Name = "PoolTitleLablel"
        Me.PoolTitleLablel.Size = New System.Drawing.Size(48, 24)
        Me.PoolTitleLablel.TabIndex = 45
        Me.PoolTitleLablel.Text = "Pool Play"
        Me.PoolTitleLablel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'RoundSummeryLabel
        '
        Me.RoundSummeryLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RoundSummeryLabel.ForeColor = System.Drawing.Color.Black
        Me.RoundSummeryLabel.Location = New System.Drawing.Point(8, 0)
        Me.RoundSummeryLabel.Name = "RoundSummeryLabel"
        Me.RoundSummeryLabel.Size = New System.Drawing.Size(128, 16)
        Me.RoundSummeryLabel.TabIndex = 44
        Me.RoundSummeryLabel.Text = "Round 00 Summary"
        '
        'WinReqLabel
        '
        Me.WinReqLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.WinReqLabel.ForeColor = System.Drawing.Color.Black
        Me.WinReqLabel.Location = New System.Drawing.Point(184, 64)
        Me.WinReqLabel.Name = "WinReqLabel"
        Me.WinReqLabel.Size = New System.Drawing.Size(32, 16)
        Me.WinReqLabel.TabIndex = 43
        Me.WinReqLabel.Text = "0000"
        Me.WinReqLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'WinAvailLabel
        '
        Me.WinAvailLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.WinAvailLabel.ForeColor = System.Drawing.Color.Black
        Me.WinAvailLabel.Location = New System.Drawing.Point(184, 40)
        Me.WinAvailLabel.Name = "WinAvailLabel"
        Me.WinAvailLabel.Size = New System.Drawing.Size(32, 16)
        Me.WinAvailLabel.TabIndex = 42
        Me.WinAvailLabel.Text = "0"
        Me.WinAvailLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ConReqLabel
        '
        Me.ConReqLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ConReqLabel.ForeColor = System.Drawing.Color.Black
        Me.ConReqLabel.Location = New System.Drawing.Point(248, 64)
        Me.ConReqLabel.Name = "ConReqLabel"
        Me.ConReqLabel.Size = New System.Drawing.Size(32, 16)
        Me.ConReqLabel.TabIndex = 41
        Me.ConReqLabel.Text = "0000"
        Me.ConReqLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ConAvailLabel
        '
        Me.ConAvailLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ConAvailLabel.ForeColor = System.Drawing.Color.Black
        Me.ConAvailLabel.Location = New System.Drawing.Point(248, 40)
        Me.ConAvailLabel.Name = "ConAvailLabel"
        Me.ConAvailLabel.Size = New System.Drawing.Size(32, 16)
        Me.ConAvailLabel.TabIndex = 40
        Me.ConAvailLabel.Text = "0"
        Me.ConAvailLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ConTitleLablel
        '
        Me.ConTitleLablel.ForeColor = System.Drawing.Color.Black
        Me.ConTitleLablel.Location = New System.Drawing.Point(232, 16)
        Me.ConTitleLablel.Name = "ConTitleLablel"
        Me.ConTitleLablel.Size = New System.Drawing.Size(64, 24)
        Me.ConTitleLablel.TabIndex = 39
        Me.ConTitleLablel.Text = "Consolation Bracket(s)"
        Me.ConTitleLablel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'WinTitleLabel
        '
        Me.WinTitleLabel.ForeColor = System.Drawing.Color.Black
        Me.WinTitleLabel.Location = New System.Drawing.Point(176, 16)
        Me.WinTitleLabel.Name = "WinTitleLabel"
        Me.WinTitleLabel.Size = New System.Drawing.Size(48, 24)
        Me.WinTitleLabel.TabIndex = 38
        Me.WinTitleLabel.Text = "Winner Bracket"
        Me.WinTitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(24, 40)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(96, 16)
        Me.Label7.TabIndex = 37
        Me.Label7.Text = "Open Time Slots:"
        '
        'Label6
        '
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(24, 64)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(104, 16)
        Me.Label6.TabIndex = 36
        Me.Label6.Text = "Amount Required:"
        '
        'RoundListBox
        '
        Me.RoundListBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.RoundListBox.Location = New System.Drawing.Point(536, 64)
        Me.RoundListBox.Name = "RoundListBox"
        Me.RoundListBox.Size = New System.Drawing.Size(80, 21)
        Me.RoundListBox.TabIndex = 32
        '
        'FieldListBox
        '
        Me.FieldListBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FieldListBox.Location = New System.Drawing.Point(352, 64)
        Me.FieldListBox.Name = "FieldListBox"
        Me.FieldListBox.Size = New System.Drawing.Size(184, 21)
        Me.FieldListBox.TabIndex = 33
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(224, 56)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(72, 264)
        Me.PictureBox1.TabIndex = 34
        Me.PictureBox1.TabStop = False
        '
        'NextRoundButton
        '
        Me.NextRoundButton.Location = New System.Drawing.Point(328, 432)
        Me.NextRoundButton.Name = "NextRoundButton"
        Me.NextRoundButton.Size = New System.Drawing.Size(104, 24)
        Me.NextRoundButton.TabIndex = 35
        Me.NextRoundButton.Text = "Next Round >"
        '
        'TimeslotForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(618, 471)
        Me.ControlBox = False
        Me.Controls.Add(Me.NextRoundButton)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.FieldListBox)
        Me.Controls.Add(Me.RoundListBox)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.HintLabel)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.AddButton)
        Me.Controls.Add(Me.BackButton)
        Me.Controls.Add(Me.NextButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "TimeslotForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Round By Round Time Slot Definition"
        Me.Panel2.ResumeLayout(False)
        CType(Me.FieldOpenGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
