Partial Class ScheduleInterface
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.DivisionList = New System.Windows.Forms.ComboBox
        Me.RoundList = New System.Windows.Forms.ComboBox
        Me.GameListView = New System.Windows.Forms.ListView
        Me.IDColumn = New System.Windows.Forms.ColumnHeader
        Me.TypeColumn = New System.Windows.Forms.ColumnHeader
        Me.HomeColumn = New System.Windows.Forms.ColumnHeader
        Me.AwayColumn = New System.Windows.Forms.ColumnHeader
        Me.LocationColumn = New System.Windows.Forms.ColumnHeader
        Me.DateColumn = New System.Windows.Forms.ColumnHeader
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.SetLocation_MenuItem = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.ToClipboard_MenuItem = New System.Windows.Forms.MenuItem
        Me.SuspendLayout()
        '
        'DivisionList
        '
        Me.DivisionList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DivisionList.Location = New System.Drawing.Point(136, 48)
        Me.DivisionList.Name = "DivisionList"
        Me.DivisionList.Size = New System.Drawing.Size(160, 21)
        Me.DivisionList.TabIndex = 0
        '
        'RoundList
        '
        Me.RoundList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.RoundList.Location = New System.Drawing.Point(296, 48)
        Me.RoundList.Name = "RoundList"
        Me.RoundList.Size = New System.Drawing.Size(121, 21)
        Me.RoundList.TabIndex = 1
        '
        'GameListView
        '
        Me.GameListView.AllowDrop = True
        Me.GameListView.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.GameListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.IDColumn, Me.TypeColumn, Me.HomeColumn, Me.AwayColumn, Me.LocationColumn, Me.DateColumn})
        Me.GameListView.FullRowSelect = True
        Me.GameListView.GridLines = True
        Me.GameListView.HideSelection = False
        Me.GameListView.Location = New System.Drawing.Point(0, 72)
        Me.GameListView.MultiSelect = False
        Me.GameListView.Name = "GameListView"
        Me.GameListView.Size = New System.Drawing.Size(563, 312)
        Me.GameListView.TabIndex = 4
        Me.GameListView.View = System.Windows.Forms.View.Details
        '
        'IDColumn
        '
        Me.IDColumn.Text = "Game #"
        Me.IDColumn.Width = 55
        '
        'TypeColumn
        '
        Me.TypeColumn.Text = "Bracket"
        Me.TypeColumn.Width = 75
        '
        'HomeColumn
        '
        Me.HomeColumn.Text = "Home Team"
        Me.HomeColumn.Width = 100
        '
        'AwayColumn
        '
        Me.AwayColumn.Text = "Away Team"
        Me.AwayColumn.Width = 100
        '
        'LocationColumn
        '
        Me.LocationColumn.Text = "Location"
        Me.LocationColumn.Width = 100
        '
        'DateColumn
        '
        Me.DateColumn.Text = "Date & Time"
        Me.DateColumn.Width = 129
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(0, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(152, 24)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Tournament Games:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(8, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(552, 40)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "The form allows you to reschedule game times. To do this you simply drag and drop" & _
            " time slots to and from the Clipboard."
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.SetLocation_MenuItem, Me.MenuItem2, Me.ToClipboard_MenuItem})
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
        'ToClipboard_MenuItem
        '
        Me.ToClipboard_MenuItem.Index = 2
        Me.ToClipboard_MenuItem.Text = "Move To Clipboard"
        '
        'ScheduleInterface
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(560, 381)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.DivisionList)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GameListView)
        Me.Controls.Add(Me.RoundList)
        Me.Name = "ScheduleInterface"
        Me.ShowInTaskbar = False
        Me.Text = "Manual Adjustment Interface"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DivisionList As System.Windows.Forms.ComboBox
    Friend WithEvents RoundList As System.Windows.Forms.ComboBox
    Friend WithEvents GameListView As System.Windows.Forms.ListView
    Friend WithEvents IDColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents TypeColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents HomeColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents AwayColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents LocationColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents DateColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents SetLocation_MenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents ToClipboard_MenuItem As System.Windows.Forms.MenuItem

End Class
