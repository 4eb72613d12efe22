Partial Class Intro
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents RegisteredLabel As System.Windows.Forms.Label
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents NewButton As System.Windows.Forms.Button
    Friend WithEvents OpenButton As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents IntroMessage As System.Windows.Forms.Label
    Friend WithEvents TrialMessage As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Intro))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.RegisteredLabel = New System.Windows.Forms.Label
        Me.TitleLabel = New System.Windows.Forms.Label
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.NewButton = New System.Windows.Forms.Button
        Me.OpenButton = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.IntroMessage = New System.Windows.Forms.Label
        Me.TrialMessage = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(48, 16)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(376, 80)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'RegisteredLabel
        '
        Me.RegisteredLabel.Location = New System.Drawing.Point(48, 128)
        Me.RegisteredLabel.Name = "RegisteredLabel"
        Me.RegisteredLabel.Size = New System.Drawing.Size(368, 16)
        Me.RegisteredLabel.TabIndex = 1
        Me.RegisteredLabel.Text = "Registration Status, V1.0"
        Me.RegisteredLabel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'TitleLabel
        '
        Me.TitleLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleLabel.Location = New System.Drawing.Point(80, 96)
        Me.TitleLabel.Name = "TitleLabel"
        Me.TitleLabel.Size = New System.Drawing.Size(336, 32)
        Me.TitleLabel.TabIndex = 2
        Me.TitleLabel.Text = "Tournament Scheduler 2005"
        Me.TitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(48, 96)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox2.TabIndex = 3
        Me.PictureBox2.TabStop = False
        '
        'NewButton
        '
        Me.NewButton.Location = New System.Drawing.Point(80, 224)
        Me.NewButton.Name = "NewButton"
        Me.NewButton.Size = New System.Drawing.Size(112, 32)
        Me.NewButton.TabIndex = 4
        Me.NewButton.Text = "Create New"
        '
        'OpenButton
        '
        Me.OpenButton.Location = New System.Drawing.Point(264, 224)
        Me.OpenButton.Name = "OpenButton"
        Me.OpenButton.Size = New System.Drawing.Size(112, 32)
        Me.OpenButton.TabIndex = 5
        Me.OpenButton.Text = "Open Existing"
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.LinkLabel1)
        Me.Panel1.Controls.Add(Me.IntroMessage)
        Me.Panel1.Controls.Add(Me.TrialMessage)
        Me.Panel1.Location = New System.Drawing.Point(24, 144)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(424, 72)
        Me.Panel1.TabIndex = 6
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Location = New System.Drawing.Point(182, 45)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(48, 16)
        Me.LinkLabel1.TabIndex = 11
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "tutorial."
        '
        'IntroMessage
        '
        Me.IntroMessage.Location = New System.Drawing.Point(8, 32)
        Me.IntroMessage.Name = "IntroMessage"
        Me.IntroMessage.Size = New System.Drawing.Size(408, 32)
        Me.IntroMessage.TabIndex = 10
        Me.IntroMessage.Text = "To begin using the Tournament Scheduler you may click on the 'Create New' button" & _
        " below or, better yet, view our "
        '
        'TrialMessage
        '
        Me.TrialMessage.Location = New System.Drawing.Point(8, 8)
        Me.TrialMessage.Name = "TrialMessage"
        Me.TrialMessage.Size = New System.Drawing.Size(408, 24)
        Me.TrialMessage.TabIndex = 9
        Me.TrialMessage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Intro
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(474, 290)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.OpenButton)
        Me.Controls.Add(Me.NewButton)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.RegisteredLabel)
        Me.Controls.Add(Me.PictureBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Intro"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
