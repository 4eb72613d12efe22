<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BigTimeChoice
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents NextButton As System.Windows.Forms.Button
    Friend WithEvents BackButton As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents AdvancedRB As System.Windows.Forms.RadioButton
    Friend WithEvents AutoRB As System.Windows.Forms.RadioButton
    Friend WithEvents NoneRB As System.Windows.Forms.RadioButton
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.NextButton = New System.Windows.Forms.Button
        Me.BackButton = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.AdvancedRB = New System.Windows.Forms.RadioButton
        Me.AutoRB = New System.Windows.Forms.RadioButton
        Me.NoneRB = New System.Windows.Forms.RadioButton
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(8, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(344, 48)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "How would you like to assign game times for this division?"
        '
        'NextButton
        '
        Me.NextButton.Location = New System.Drawing.Point(240, 193)
        Me.NextButton.Name = "NextButton"
        Me.NextButton.Size = New System.Drawing.Size(80, 24)
        Me.NextButton.TabIndex = 4
        Me.NextButton.Text = "Next >>"
        '
        'BackButton
        '
        Me.BackButton.Location = New System.Drawing.Point(32, 193)
        Me.BackButton.Name = "BackButton"
        Me.BackButton.Size = New System.Drawing.Size(80, 24)
        Me.BackButton.TabIndex = 5
        Me.BackButton.Text = "<< Back"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.AdvancedRB)
        Me.Panel1.Controls.Add(Me.AutoRB)
        Me.Panel1.Controls.Add(Me.NoneRB)
        Me.Panel1.Location = New System.Drawing.Point(8, 52)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(344, 128)
        Me.Panel1.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(132, 49)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(200, 32)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "Restrict those blocks of time to only be available during specific rounds."
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(134, 15)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(200, 32)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "Use blocks of time from your available playing areas."
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(132, 87)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(180, 20)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "Leave games unscheduled"
        '
        'AdvancedRB
        '
        Me.AdvancedRB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AdvancedRB.Location = New System.Drawing.Point(14, 49)
        Me.AdvancedRB.Name = "AdvancedRB"
        Me.AdvancedRB.Size = New System.Drawing.Size(112, 16)
        Me.AdvancedRB.TabIndex = 11
        Me.AdvancedRB.Text = "Round By Round"
        '
        'AutoRB
        '
        Me.AutoRB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AutoRB.Location = New System.Drawing.Point(14, 15)
        Me.AutoRB.Name = "AutoRB"
        Me.AutoRB.Size = New System.Drawing.Size(98, 16)
        Me.AutoRB.TabIndex = 10
        Me.AutoRB.Text = "Standard"
        '
        'NoneRB
        '
        Me.NoneRB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NoneRB.Location = New System.Drawing.Point(15, 86)
        Me.NoneRB.Name = "NoneRB"
        Me.NoneRB.Size = New System.Drawing.Size(64, 14)
        Me.NoneRB.TabIndex = 9
        Me.NoneRB.Text = "None"
        '
        'BigTimeChoice
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(362, 239)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.BackButton)
        Me.Controls.Add(Me.NextButton)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "BigTimeChoice"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Time Slot Choice"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
