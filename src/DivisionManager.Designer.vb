Partial Class DivisionManager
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
    Friend WithEvents SettingsButton As System.Windows.Forms.Button
    Friend WithEvents TournNameButton As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents TournNameLabel As System.Windows.Forms.Label
    Friend WithEvents DoneButton As System.Windows.Forms.Button
    Friend WithEvents CheckMarkImageList As System.Windows.Forms.ImageList
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents DivisionList As System.Windows.Forms.ListView
    Friend WithEvents StateColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents DivisionColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents NewButton As System.Windows.Forms.Button
    Friend WithEvents ImportButton As System.Windows.Forms.Button
    Friend WithEvents EditButton As System.Windows.Forms.Button
    Friend WithEvents RemoveButton As System.Windows.Forms.Button
    Friend WithEvents BracketViewButton As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(DivisionManager))
        Me.SettingsButton = New System.Windows.Forms.Button
        Me.TournNameLabel = New System.Windows.Forms.Label
        Me.TournNameButton = New System.Windows.Forms.Button
        Me.DoneButton = New System.Windows.Forms.Button
        Me.CheckMarkImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.NewButton = New System.Windows.Forms.Button
        Me.ImportButton = New System.Windows.Forms.Button
        Me.EditButton = New System.Windows.Forms.Button
        Me.RemoveButton = New System.Windows.Forms.Button
        Me.BracketViewButton = New System.Windows.Forms.Button
        Me.DivisionList = New System.Windows.Forms.ListView
        Me.StateColumn = New System.Windows.Forms.ColumnHeader
        Me.DivisionColumn = New System.Windows.Forms.ColumnHeader
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SettingsButton
        '
        Me.SettingsButton.Location = New System.Drawing.Point(256, 39)
        Me.SettingsButton.Name = "SettingsButton"
        Me.SettingsButton.Size = New System.Drawing.Size(103, 23)
        Me.SettingsButton.TabIndex = 5
        Me.SettingsButton.Text = "Available Fields..."
        '
        'TournNameLabel
        '
        Me.TournNameLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TournNameLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TournNameLabel.Location = New System.Drawing.Point(32, 12)
        Me.TournNameLabel.Name = "TournNameLabel"
        Me.TournNameLabel.Size = New System.Drawing.Size(289, 24)
        Me.TournNameLabel.TabIndex = 12
        Me.TournNameLabel.Text = "Tournament Name"
        '
        'TournNameButton
        '
        Me.TournNameButton.Location = New System.Drawing.Point(320, 14)
        Me.TournNameButton.Name = "TournNameButton"
        Me.TournNameButton.Size = New System.Drawing.Size(40, 23)
        Me.TournNameButton.TabIndex = 13
        Me.TournNameButton.Text = "Set..."
        '
        'DoneButton
        '
        Me.DoneButton.Font = New System.Drawing.Font("Times New Roman", 9, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DoneButton.Image = CType(resources.GetObject("DoneButton.Image"), System.Drawing.Image)
        Me.DoneButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.DoneButton.Location = New System.Drawing.Point(80, 292)
        Me.DoneButton.Name = "DoneButton"
        Me.DoneButton.Size = New System.Drawing.Size(226, 39)
        Me.DoneButton.TabIndex = 14
        Me.DoneButton.Text = "Go To Tournament Controller"
        Me.DoneButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CheckMarkImageList
        '
        Me.CheckMarkImageList.ImageSize = New System.Drawing.Size(24, 22)
        Me.CheckMarkImageList.ImageStream = CType(resources.GetObject("CheckMarkImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.CheckMarkImageList.TransparentColor = System.Drawing.Color.Transparent
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.NewButton)
        Me.GroupBox1.Controls.Add(Me.ImportButton)
        Me.GroupBox1.Controls.Add(Me.EditButton)
        Me.GroupBox1.Controls.Add(Me.RemoveButton)
        Me.GroupBox1.Controls.Add(Me.BracketViewButton)
        Me.GroupBox1.Controls.Add(Me.DivisionList)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 65)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(383, 216)
        Me.GroupBox1.TabIndex = 15
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Divisions"
        '
        'NewButton
        '
        Me.NewButton.Location = New System.Drawing.Point(248, 40)
        Me.NewButton.Name = "NewButton"
        Me.NewButton.Size = New System.Drawing.Size(123, 24)
        Me.NewButton.TabIndex = 18
        Me.NewButton.Text = "Create Division"
        '
        'ImportButton
        '
        Me.ImportButton.Location = New System.Drawing.Point(248, 154)
        Me.ImportButton.Name = "ImportButton"
        Me.ImportButton.Size = New System.Drawing.Size(123, 24)
        Me.ImportButton.TabIndex = 21
        Me.ImportButton.Text = "Import Division(s)"
        '
        'EditButton
        '
        Me.EditButton.Location = New System.Drawing.Point(248, 64)
        Me.EditButton.Name = "EditButton"
        Me.EditButton.Size = New System.Drawing.Size(123, 24)
        Me.EditButton.TabIndex = 19
        Me.EditButton.Text = "Edit Settings"
        '
        'RemoveButton
        '
        Me.RemoveButton.Location = New System.Drawing.Point(248, 130)
        Me.RemoveButton.Name = "RemoveButton"
        Me.RemoveButton.Size = New System.Drawing.Size(123, 24)
        Me.RemoveButton.TabIndex = 20
        Me.RemoveButton.Text = "Remove Division"
        '
        'BracketViewButton
        '
        Me.BracketViewButton.Location = New System.Drawing.Point(248, 88)
        Me.BracketViewButton.Name = "BracketViewButton"
        Me.BracketViewButton.Size = New System.Drawing.Size(123, 24)
        Me.BracketViewButton.TabIndex = 22
        Me.BracketViewButton.Text = "View Pool && Bracket"
        '
        'DivisionList
        '
        Me.DivisionList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.StateColumn, Me.DivisionColumn})
        Me.DivisionList.FullRowSelect = True
        Me.DivisionList.LabelWrap = False
        Me.DivisionList.LargeImageList = Me.CheckMarkImageList
        Me.DivisionList.Location = New System.Drawing.Point(6, 15)
        Me.DivisionList.MultiSelect = False
        Me.DivisionList.Name = "DivisionList"
        Me.DivisionList.Size = New System.Drawing.Size(232, 184)
        Me.DivisionList.SmallImageList = Me.CheckMarkImageList
        Me.DivisionList.StateImageList = Me.CheckMarkImageList
        Me.DivisionList.TabIndex = 17
        Me.DivisionList.View = System.Windows.Forms.View.Details
        '
        'StateColumn
        '
        Me.StateColumn.Text = "Ready"
        Me.StateColumn.Width = 46
        '
        'DivisionColumn
        '
        Me.DivisionColumn.Text = "Division Name"
        Me.DivisionColumn.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.DivisionColumn.Width = 180
        '
        'DivisionManager
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(391, 343)
        Me.ControlBox = False
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.DoneButton)
        Me.Controls.Add(Me.TournNameButton)
        Me.Controls.Add(Me.TournNameLabel)
        Me.Controls.Add(Me.SettingsButton)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "DivisionManager"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Automated Placement & Settings"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
