Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SetLocation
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
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents FieldList As System.Windows.Forms.ComboBox
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents DateTimeLabel As System.Windows.Forms.Label

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	Friend WithEvents OKButton As System.Windows.Forms.Button
	Friend WithEvents CancelledButton As System.Windows.Forms.Button
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(SetLocation))
        Me.Label1 = New System.Windows.Forms.Label
        Me.FieldList = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.DateTimeLabel = New System.Windows.Forms.Label
        Me.CancelledButton = New System.Windows.Forms.Button
        Me.OKButton = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(32, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Date && Time:"
        '
        'FieldList
        '
        Me.FieldList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FieldList.Location = New System.Drawing.Point(112, 56)
        Me.FieldList.Name = "FieldList"
        Me.FieldList.Size = New System.Drawing.Size(144, 21)
        Me.FieldList.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(32, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Location:"
        '
        'DateTimeLabel
        '
        Me.DateTimeLabel.BackColor = System.Drawing.SystemColors.Control
        Me.DateTimeLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DateTimeLabel.Location = New System.Drawing.Point(112, 32)
        Me.DateTimeLabel.Name = "DateTimeLabel"
        Me.DateTimeLabel.Size = New System.Drawing.Size(144, 16)
        Me.DateTimeLabel.TabIndex = 3
        Me.DateTimeLabel.Text = "Label3"
        '
        'CancelledButton
        '
        Me.CancelledButton.Location = New System.Drawing.Point(32, 96)
        Me.CancelledButton.Name = "CancelledButton"
        Me.CancelledButton.Size = New System.Drawing.Size(80, 24)
        Me.CancelledButton.TabIndex = 4
        Me.CancelledButton.Text = "Cancel"
        '
        'OKButton
        '
        Me.OKButton.Location = New System.Drawing.Point(200, 96)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(80, 24)
        Me.OKButton.TabIndex = 5
        Me.OKButton.Text = "OK"
        '
        'SetLocation
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(304, 141)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.CancelledButton)
        Me.Controls.Add(Me.DateTimeLabel)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.FieldList)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SetLocation"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Set Time Slot Location"
        Me.ResumeLayout(False)

    End Sub

End Class
