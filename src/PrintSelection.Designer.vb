Partial Class PrintSelection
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
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PrintButton As System.Windows.Forms.Button
    Friend WithEvents PageSetupDialog1 As System.Windows.Forms.PageSetupDialog
    Friend WithEvents SettingsButton As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents PreviewButton As System.Windows.Forms.Button
    Friend WithEvents FitToPageRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents ScaleBracketRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents ScaleAmount As System.Windows.Forms.ComboBox
    Friend WithEvents PercLabel As System.Windows.Forms.Label
    Friend WithEvents CanButton As System.Windows.Forms.Button
    Friend WithEvents DivList As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TournLabel As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(PrintSelection))
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog
        Me.PrintButton = New System.Windows.Forms.Button
        Me.CanButton = New System.Windows.Forms.Button
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog
        Me.SettingsButton = New System.Windows.Forms.Button
        Me.PreviewButton = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.FitToPageRadioButton = New System.Windows.Forms.RadioButton
        Me.PercLabel = New System.Windows.Forms.Label
        Me.ScaleAmount = New System.Windows.Forms.ComboBox
        Me.ScaleBracketRadioButton = New System.Windows.Forms.RadioButton
        Me.DivList = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.TournLabel = New System.Windows.Forms.Label
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'PrintPreviewDialog1
        '
        Me.PrintPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog1.Enabled = True
        Me.PrintPreviewDialog1.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialog1.Location = New System.Drawing.Point(15, 15)
        Me.PrintPreviewDialog1.MinimumSize = New System.Drawing.Size(375, 250)
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog1.TransparencyKey = System.Drawing.Color.Empty
        Me.PrintPreviewDialog1.Visible = False
        '
        'PrintButton
        '
        Me.PrintButton.Location = New System.Drawing.Point(16, 200)
        Me.PrintButton.Name = "PrintButton"
        Me.PrintButton.Size = New System.Drawing.Size(72, 24)
        Me.PrintButton.TabIndex = 4
        Me.PrintButton.Text = "Print"
        '
        'CanButton
        '
        Me.CanButton.Location = New System.Drawing.Point(200, 200)
        Me.CanButton.Name = "CanButton"
        Me.CanButton.Size = New System.Drawing.Size(72, 24)
        Me.CanButton.TabIndex = 5
        Me.CanButton.Text = "Cancel"
        '
        'SettingsButton
        '
        Me.SettingsButton.Location = New System.Drawing.Point(16, 144)
        Me.SettingsButton.Name = "SettingsButton"
        Me.SettingsButton.Size = New System.Drawing.Size(96, 24)
        Me.SettingsButton.TabIndex = 22
        Me.SettingsButton.Text = "Page Settings..."
        '
        'PreviewButton
        '
        Me.PreviewButton.Location = New System.Drawing.Point(88, 200)
        Me.PreviewButton.Name = "PreviewButton"
        Me.PreviewButton.Size = New System.Drawing.Size(88, 24)
        Me.PreviewButton.TabIndex = 25
        Me.PreviewButton.Text = "Print Preview..."
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.FitToPageRadioButton)
        Me.GroupBox2.Controls.Add(Me.PercLabel)
        Me.GroupBox2.Controls.Add(Me.ScaleAmount)
        Me.GroupBox2.Controls.Add(Me.ScaleBracketRadioButton)
        Me.GroupBox2.Location = New System.Drawing.Point(16, 72)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(248, 64)
        Me.GroupBox2.TabIndex = 26
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Document Size"
        '
        'FitToPageRadioButton
        '
        Me.FitToPageRadioButton.Location = New System.Drawing.Point(32, 16)
        Me.FitToPageRadioButton.Name = "FitToPageRadioButton"
        Me.FitToPageRadioButton.Size = New System.Drawing.Size(104, 16)
        Me.FitToPageRadioButton.TabIndex = 27
        Me.FitToPageRadioButton.Text = "Fit to 1 page"
        '
        'PercLabel
        '
        Me.PercLabel.Location = New System.Drawing.Point(144, 40)
        Me.PercLabel.Name = "PercLabel"
        Me.PercLabel.Size = New System.Drawing.Size(24, 16)
        Me.PercLabel.TabIndex = 26
        Me.PercLabel.Text = "%"
        '
        'ScaleAmount
        '
        Me.ScaleAmount.Items.AddRange(New Object() {"50", "75", "100", "150", "200", "300"})
        Me.ScaleAmount.Location = New System.Drawing.Point(88, 40)
        Me.ScaleAmount.Name = "ScaleAmount"
        Me.ScaleAmount.Size = New System.Drawing.Size(56, 21)
        Me.ScaleAmount.TabIndex = 25
        Me.ScaleAmount.Text = "100"
        '
        'ScaleBracketRadioButton
        '
        Me.ScaleBracketRadioButton.Checked = True
        Me.ScaleBracketRadioButton.Location = New System.Drawing.Point(32, 40)
        Me.ScaleBracketRadioButton.Name = "ScaleBracketRadioButton"
        Me.ScaleBracketRadioButton.Size = New System.Drawing.Size(80, 16)
        Me.ScaleBracketRadioButton.TabIndex = 28
        Me.ScaleBracketRadioButton.TabStop = True
        Me.ScaleBracketRadioButton.Text = "Scale"
        '
        'DivList
        '
        Me.DivList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DivList.Location = New System.Drawing.Point(64, 24)
        Me.DivList.Name = "DivList"
        Me.DivList.Size = New System.Drawing.Size(160, 21)
        Me.DivList.TabIndex = 27
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 16)
        Me.Label1.TabIndex = 28
        Me.Label1.Text = "Division:"
        '
        'TournLabel
        '
        Me.TournLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TournLabel.Location = New System.Drawing.Point(48, 48)
        Me.TournLabel.Name = "TournLabel"
        Me.TournLabel.Size = New System.Drawing.Size(184, 16)
        Me.TournLabel.TabIndex = 29
        Me.TournLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'PrintSelection
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(288, 239)
        Me.Controls.Add(Me.TournLabel)
        Me.Controls.Add(Me.DivList)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.PreviewButton)
        Me.Controls.Add(Me.SettingsButton)
        Me.Controls.Add(Me.CanButton)
        Me.Controls.Add(Me.PrintButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PrintSelection"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Bracket Print"
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
