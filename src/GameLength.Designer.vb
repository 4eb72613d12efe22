Partial Class GameLength
#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        InitializeComponent()

    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer


    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents NextButton As System.Windows.Forms.Button
    Friend WithEvents BackButton As System.Windows.Forms.Button
    Friend WithEvents WinnersMaxPerDay As System.Windows.Forms.ComboBox
    Friend WithEvents LosersMaxPerDay As System.Windows.Forms.ComboBox
    Friend WithEvents WinnerGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents ConsolationGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents GameLengthEdBox As AxMSMask.AxMaskEdBox
    Friend WithEvents WinMinTimeEdBox As AxMSMask.AxMaskEdBox
    Friend WithEvents ConMinTimeEdBox As AxMSMask.AxMaskEdBox
    Friend WithEvents PoolGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents PoolMinTimeEdBox As AxMSMask.AxMaskEdBox
    Friend WithEvents PoolMaxPerDay As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TipBox As System.Windows.Forms.GroupBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(GameLength))
        Me.Label1 = New System.Windows.Forms.Label
        Me.NextButton = New System.Windows.Forms.Button
        Me.BackButton = New System.Windows.Forms.Button
        Me.WinnerGroupBox = New System.Windows.Forms.GroupBox
        Me.WinMinTimeEdBox = New AxMSMask.AxMaskEdBox
        Me.WinnersMaxPerDay = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.ConsolationGroupBox = New System.Windows.Forms.GroupBox
        Me.ConMinTimeEdBox = New AxMSMask.AxMaskEdBox
        Me.LosersMaxPerDay = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.GameLengthEdBox = New AxMSMask.AxMaskEdBox
        Me.PoolGroupBox = New System.Windows.Forms.GroupBox
        Me.PoolMinTimeEdBox = New AxMSMask.AxMaskEdBox
        Me.PoolMaxPerDay = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.TipBox = New System.Windows.Forms.GroupBox
        Me.WinnerGroupBox.SuspendLayout()
        CType(Me.WinMinTimeEdBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ConsolationGroupBox.SuspendLayout()
        CType(Me.ConMinTimeEdBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GameLengthEdBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PoolGroupBox.SuspendLayout()
        CType(Me.PoolMinTimeEdBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(40, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(168, 16)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Time Allocated for Each Game:"
        '
        'NextButton
        '
        Me.NextButton.Location = New System.Drawing.Point(192, 288)
        Me.NextButton.Name = "NextButton"
        Me.NextButton.TabIndex = 2
        Me.NextButton.Text = "Next >>"
        '
        'BackButton
        '
        Me.BackButton.Location = New System.Drawing.Point(32, 288)
        Me.BackButton.Name = "BackButton"
        Me.BackButton.TabIndex = 3
        Me.BackButton.Text = "<< Back"
        '
        'WinnerGroupBox
        '
        Me.WinnerGroupBox.Controls.Add(Me.WinMinTimeEdBox)
        Me.WinnerGroupBox.Controls.Add(Me.WinnersMaxPerDay)
        Me.WinnerGroupBox.Controls.Add(Me.Label3)
        Me.WinnerGroupBox.Controls.Add(Me.Label2)
        Me.WinnerGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WinnerGroupBox.Location = New System.Drawing.Point(24, 208)
        Me.WinnerGroupBox.Name = "WinnerGroupBox"
        Me.WinnerGroupBox.Size = New System.Drawing.Size(248, 72)
        Me.WinnerGroupBox.TabIndex = 4
        Me.WinnerGroupBox.TabStop = False
        Me.WinnerGroupBox.Text = "Winner's Bracket - Per Team"
        '
        'WinMinTimeEdBox
        '
        Me.WinMinTimeEdBox.ContainingControl = Me
        Me.WinMinTimeEdBox.Location = New System.Drawing.Point(192, 40)
        Me.WinMinTimeEdBox.Name = "WinMinTimeEdBox"
        Me.WinMinTimeEdBox.OcxState = CType(resources.GetObject("WinMinTimeEdBox.OcxState"), System.Windows.Forms.AxHost.State)
        Me.WinMinTimeEdBox.Size = New System.Drawing.Size(40, 20)
        Me.WinMinTimeEdBox.TabIndex = 7
        '
        'WinnersMaxPerDay
        '
        Me.WinnersMaxPerDay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.WinnersMaxPerDay.Location = New System.Drawing.Point(192, 16)
        Me.WinnersMaxPerDay.Name = "WinnersMaxPerDay"
        Me.WinnersMaxPerDay.Size = New System.Drawing.Size(40, 21)
        Me.WinnersMaxPerDay.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(32, 24)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(152, 16)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Maximum Games Per Day"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(32, 44)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(176, 12)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Minimum Time Between Games"
        '
        'ConsolationGroupBox
        '
        Me.ConsolationGroupBox.Controls.Add(Me.ConMinTimeEdBox)
        Me.ConsolationGroupBox.Controls.Add(Me.LosersMaxPerDay)
        Me.ConsolationGroupBox.Controls.Add(Me.Label5)
        Me.ConsolationGroupBox.Controls.Add(Me.Label4)
        Me.ConsolationGroupBox.Location = New System.Drawing.Point(24, 128)
        Me.ConsolationGroupBox.Name = "ConsolationGroupBox"
        Me.ConsolationGroupBox.Size = New System.Drawing.Size(248, 72)
        Me.ConsolationGroupBox.TabIndex = 5
        Me.ConsolationGroupBox.TabStop = False
        Me.ConsolationGroupBox.Text = "Consolation Bracket(s) - Per Team"
        '
        'ConMinTimeEdBox
        '
        Me.ConMinTimeEdBox.ContainingControl = Me
        Me.ConMinTimeEdBox.Location = New System.Drawing.Point(192, 40)
        Me.ConMinTimeEdBox.Name = "ConMinTimeEdBox"
        Me.ConMinTimeEdBox.OcxState = CType(resources.GetObject("ConMinTimeEdBox.OcxState"), System.Windows.Forms.AxHost.State)
        Me.ConMinTimeEdBox.Size = New System.Drawing.Size(40, 20)
        Me.ConMinTimeEdBox.TabIndex = 7
        '
        'LosersMaxPerDay
        '
        Me.LosersMaxPerDay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LosersMaxPerDay.Location = New System.Drawing.Point(192, 16)
        Me.LosersMaxPerDay.Name = "LosersMaxPerDay"
        Me.LosersMaxPerDay.Size = New System.Drawing.Size(40, 21)
        Me.LosersMaxPerDay.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(32, 24)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(160, 16)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "Maximum Games Per Day"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(32, 44)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(168, 12)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Minimum Time Between Games"
        '
        'GameLengthEdBox
        '
        Me.GameLengthEdBox.Location = New System.Drawing.Point(200, 16)
        Me.GameLengthEdBox.Name = "GameLengthEdBox"
        Me.GameLengthEdBox.OcxState = CType(resources.GetObject("GameLengthEdBox.OcxState"), System.Windows.Forms.AxHost.State)
        Me.GameLengthEdBox.Size = New System.Drawing.Size(40, 20)
        Me.GameLengthEdBox.TabIndex = 6
        '
        'PoolGroupBox
        '
        Me.PoolGroupBox.Controls.Add(Me.PoolMinTimeEdBox)
        Me.PoolGroupBox.Controls.Add(Me.PoolMaxPerDay)
        Me.PoolGroupBox.Controls.Add(Me.Label6)
        Me.PoolGroupBox.Controls.Add(Me.Label7)
        Me.PoolGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PoolGroupBox.Location = New System.Drawing.Point(24, 56)
        Me.PoolGroupBox.Name = "PoolGroupBox"
        Me.PoolGroupBox.Size = New System.Drawing.Size(248, 72)
        Me.PoolGroupBox.TabIndex = 7
        Me.PoolGroupBox.TabStop = False
        Me.PoolGroupBox.Text = "Pool Play - Per Team"
        '
        'PoolMinTimeEdBox
        '
        Me.PoolMinTimeEdBox.ContainingControl = Me
        Me.PoolMinTimeEdBox.Location = New System.Drawing.Point(192, 40)
        Me.PoolMinTimeEdBox.Name = "PoolMinTimeEdBox"
        Me.PoolMinTimeEdBox.OcxState = CType(resources.GetObject("PoolMinTimeEdBox.OcxState"), System.Windows.Forms.AxHost.State)
        Me.PoolMinTimeEdBox.Size = New System.Drawing.Size(40, 20)
        Me.PoolMinTimeEdBox.TabIndex = 7
        '
        'PoolMaxPerDay
        '
        Me.PoolMaxPerDay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PoolMaxPerDay.Location = New System.Drawing.Point(192, 16)
        Me.PoolMaxPerDay.Name = "PoolMaxPerDay"
        Me.PoolMaxPerDay.Size = New System.Drawing.Size(40, 21)
        Me.PoolMaxPerDay.TabIndex = 2
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(32, 24)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(152, 16)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "Maximum Games Per Day"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(32, 44)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(176, 12)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Minimum Time Between Games"
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(192, 32)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(56, 16)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "[hh:mm]"
        '
        'TipBox
        '
        Me.TipBox.Location = New System.Drawing.Point(312, 64)
        Me.TipBox.Name = "TipBox"
        Me.TipBox.Size = New System.Drawing.Size(104, 176)
        Me.TipBox.TabIndex = 9
        Me.TipBox.TabStop = False
        Me.TipBox.Text = "Tips"
        '
        'GameLength
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(298, 335)
        Me.ControlBox = False
        Me.Controls.Add(Me.TipBox)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.PoolGroupBox)
        Me.Controls.Add(Me.GameLengthEdBox)
        Me.Controls.Add(Me.ConsolationGroupBox)
        Me.Controls.Add(Me.WinnerGroupBox)
        Me.Controls.Add(Me.BackButton)
        Me.Controls.Add(Me.NextButton)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "GameLength"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Time Constraints"
        Me.WinnerGroupBox.ResumeLayout(False)
        CType(Me.WinMinTimeEdBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ConsolationGroupBox.ResumeLayout(False)
        CType(Me.ConMinTimeEdBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GameLengthEdBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PoolGroupBox.ResumeLayout(False)
        CType(Me.PoolMinTimeEdBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
