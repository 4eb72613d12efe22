Partial Class ClipBoard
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
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents DataTimeColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents ClipBoardList As System.Windows.Forms.ListView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents DivNameLabel As System.Windows.Forms.Label
    Friend WithEvents RoundNameLabel As System.Windows.Forms.Label
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents SetLocation_MenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents NewTimeSlot_MenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents RemoveSlot_MenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents NewTimeButton As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.ClipBoardList = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.DataTimeColumn = New System.Windows.Forms.ColumnHeader
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.DivNameLabel = New System.Windows.Forms.Label
        Me.RoundNameLabel = New System.Windows.Forms.Label
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.SetLocation_MenuItem = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.NewTimeSlot_MenuItem = New System.Windows.Forms.MenuItem
        Me.RemoveSlot_MenuItem = New System.Windows.Forms.MenuItem
        Me.NewTimeButton = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'ClipBoardList
        '
        Me.ClipBoardList.AllowDrop = True
        Me.ClipBoardList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ClipBoardList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.DataTimeColumn})
        Me.ClipBoardList.FullRowSelect = True
        Me.ClipBoardList.GridLines = True
        Me.ClipBoardList.HideSelection = False
        Me.ClipBoardList.Location = New System.Drawing.Point(0, 72)
        Me.ClipBoardList.MultiSelect = False
        Me.ClipBoardList.Name = "ClipBoardList"
        Me.ClipBoardList.Size = New System.Drawing.Size(248, 232)
        Me.ClipBoardList.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.ClipBoardList.TabIndex = 6
        Me.ClipBoardList.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Location"
        Me.ColumnHeader1.Width = 105
        '
        'DataTimeColumn
        '
        Me.DataTimeColumn.Text = "Date & Time"
        Me.DataTimeColumn.Width = 130
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(0, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(168, 16)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Unassigned Time Slots:"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(0, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 16)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Division:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(0, 24)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 24)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Round:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DivNameLabel
        '
        Me.DivNameLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DivNameLabel.Location = New System.Drawing.Point(56, 8)
        Me.DivNameLabel.Name = "DivNameLabel"
        Me.DivNameLabel.Size = New System.Drawing.Size(128, 16)
        Me.DivNameLabel.TabIndex = 11
        Me.DivNameLabel.Text = "Division Name"
        Me.DivNameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'RoundNameLabel
        '
        Me.RoundNameLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RoundNameLabel.Location = New System.Drawing.Point(56, 24)
        Me.RoundNameLabel.Name = "RoundNameLabel"
        Me.RoundNameLabel.Size = New System.Drawing.Size(128, 24)
        Me.RoundNameLabel.TabIndex = 12
        Me.RoundNameLabel.Text = "Round 1"
        Me.RoundNameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.SetLocation_MenuItem, Me.MenuItem2, Me.NewTimeSlot_MenuItem, Me.RemoveSlot_MenuItem})
        '
        'SetLocation_MenuItem
        '
        Me.SetLocation_MenuItem.Index = 0
        Me.SetLocation_MenuItem.Text = "Define TBD Location..."
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 1
        Me.MenuItem2.Text = "-"
        '
        'NewTimeSlot_MenuItem
        '
        Me.NewTimeSlot_MenuItem.Index = 2
        Me.NewTimeSlot_MenuItem.Text = "Create New Time Slot..."
        '
        'RemoveSlot_MenuItem
        '
        Me.RemoveSlot_MenuItem.Index = 3
        Me.RemoveSlot_MenuItem.Text = "Remove Time Slot"
        '
        'NewTimeButton
        '
        Me.NewTimeButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.NewTimeButton.Location = New System.Drawing.Point(0, 312)
        Me.NewTimeButton.Name = "NewTimeButton"
        Me.NewTimeButton.Size = New System.Drawing.Size(104, 24)
        Me.NewTimeButton.TabIndex = 13
        Me.NewTimeButton.Text = "New Time Slot"
        '
        'ClipBoard
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(248, 341)
        Me.ControlBox = False
        Me.Controls.Add(Me.NewTimeButton)
        Me.Controls.Add(Me.RoundNameLabel)
        Me.Controls.Add(Me.DivNameLabel)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ClipBoardList)
        Me.Name = "ClipBoard"
        Me.ShowInTaskbar = False
        Me.Text = "ClipBoard - Unassigned Time Slots"
        Me.ResumeLayout(False)

    End Sub

End Class
