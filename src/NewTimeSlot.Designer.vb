<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NewTimeSlot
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
    Friend WithEvents CancelledButton As System.Windows.Forms.Button
    Friend WithEvents CreateButton As System.Windows.Forms.Button

    Friend WithEvents MonthCalendar1 As System.Windows.Forms.MonthCalendar
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents FieldList As System.Windows.Forms.ComboBox

    Friend WithEvents AxDTPicker1 As System.Windows.Forms.DateTimePicker
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.CancelledButton = New System.Windows.Forms.Button()
        Me.CreateButton = New System.Windows.Forms.Button()
        Me.MonthCalendar1 = New System.Windows.Forms.MonthCalendar()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.FieldList = New System.Windows.Forms.ComboBox()
        Me.AxDTPicker1 = New System.Windows.Forms.DateTimePicker()
        Me.SuspendLayout()
        '
        'CancelledButton
        '
        Me.CancelledButton.Location = New System.Drawing.Point(112, 232)
        Me.CancelledButton.Name = "CancelledButton"
        Me.CancelledButton.Size = New System.Drawing.Size(72, 24)
        Me.CancelledButton.TabIndex = 0
        Me.CancelledButton.Text = "Cancel"
        '
        'CreateButton
        '
        Me.CreateButton.Location = New System.Drawing.Point(8, 232)
        Me.CreateButton.Name = "CreateButton"
        Me.CreateButton.Size = New System.Drawing.Size(80, 24)
        Me.CreateButton.TabIndex = 1
        Me.CreateButton.Text = "Create Slot"
        '
        'MonthCalendar1
        '
        Me.MonthCalendar1.Location = New System.Drawing.Point(0, 0)
        Me.MonthCalendar1.Name = "MonthCalendar1"
        Me.MonthCalendar1.ShowToday = False
        Me.MonthCalendar1.ShowTodayCircle = False
        Me.MonthCalendar1.TabIndex = 27
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 168)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 16)
        Me.Label1.TabIndex = 29
        Me.Label1.Text = "Time :"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(0, 192)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 16)
        Me.Label2.TabIndex = 30
        Me.Label2.Text = "Location :"
        '
        'FieldList
        '
        Me.FieldList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FieldList.Location = New System.Drawing.Point(56, 192)
        Me.FieldList.Name = "FieldList"
        Me.FieldList.Size = New System.Drawing.Size(136, 21)
        Me.FieldList.TabIndex = 31
        '
        'AxDTPicker1
        '
        Me.AxDTPicker1.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.AxDTPicker1.Location = New System.Drawing.Point(56, 168)
        Me.AxDTPicker1.Name = "AxDTPicker1"
        Me.AxDTPicker1.ShowUpDown = True
        Me.AxDTPicker1.Size = New System.Drawing.Size(96, 20)
        Me.AxDTPicker1.TabIndex = 32
        Me.AxDTPicker1.Value = New Date(2004, 6, 22, 0, 0, 0, 0)
        '
        'NewTimeSlot
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(194, 271)
        Me.Controls.Add(Me.AxDTPicker1)
        Me.Controls.Add(Me.FieldList)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.MonthCalendar1)
        Me.Controls.Add(Me.CreateButton)
        Me.Controls.Add(Me.CancelledButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "NewTimeSlot"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Create New Time Slot"
        Me.ResumeLayout(False)

    End Sub

End Class
