<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ExportHTML
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents ExportButton As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DivList As System.Windows.Forms.ComboBox
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents BracketRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents PoolRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents PoolRankRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents CanButton As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ExportHTML))
        Me.ExportButton = New System.Windows.Forms.Button
        Me.CanButton = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.DivList = New System.Windows.Forms.ComboBox
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.BracketRadioButton = New System.Windows.Forms.RadioButton
        Me.PoolRadioButton = New System.Windows.Forms.RadioButton
        Me.PoolRankRadioButton = New System.Windows.Forms.RadioButton
        Me.SuspendLayout()
        '
        'ExportButton
        '
        Me.ExportButton.Location = New System.Drawing.Point(24, 128)
        Me.ExportButton.Name = "ExportButton"
        Me.ExportButton.Size = New System.Drawing.Size(96, 23)
        Me.ExportButton.TabIndex = 12
        Me.ExportButton.Text = "Export HTML..."
        '
        'CanButton
        '
        Me.CanButton.Location = New System.Drawing.Point(208, 128)
        Me.CanButton.Name = "CanButton"
        Me.CanButton.Size = New System.Drawing.Size(96, 23)
        Me.CanButton.TabIndex = 11
        Me.CanButton.Text = "Cancel"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(24, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 16)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Division:"
        '
        'DivList
        '
        Me.DivList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DivList.Location = New System.Drawing.Point(88, 24)
        Me.DivList.Name = "DivList"
        Me.DivList.Size = New System.Drawing.Size(128, 21)
        Me.DivList.TabIndex = 7
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.FileName = "doc1"
        '
        'BracketRadioButton
        '
        Me.BracketRadioButton.Checked = True
        Me.BracketRadioButton.Location = New System.Drawing.Point(88, 80)
        Me.BracketRadioButton.Name = "BracketRadioButton"
        Me.BracketRadioButton.Size = New System.Drawing.Size(136, 16)
        Me.BracketRadioButton.TabIndex = 15
        Me.BracketRadioButton.TabStop = True
        Me.BracketRadioButton.Text = "Tournament Bracket"
        '
        'PoolRadioButton
        '
        Me.PoolRadioButton.Location = New System.Drawing.Point(88, 48)
        Me.PoolRadioButton.Name = "PoolRadioButton"
        Me.PoolRadioButton.Size = New System.Drawing.Size(152, 16)
        Me.PoolRadioButton.TabIndex = 14
        Me.PoolRadioButton.Text = "Pool Schedule(s)"
        '
        'PoolRankRadioButton
        '
        Me.PoolRankRadioButton.Location = New System.Drawing.Point(88, 64)
        Me.PoolRankRadioButton.Name = "PoolRankRadioButton"
        Me.PoolRankRadioButton.Size = New System.Drawing.Size(152, 16)
        Me.PoolRankRadioButton.TabIndex = 16
        Me.PoolRankRadioButton.Text = "Pool Results && Rankings"
        '
        'ExportHTML
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(328, 173)
        Me.Controls.Add(Me.PoolRankRadioButton)
        Me.Controls.Add(Me.BracketRadioButton)
        Me.Controls.Add(Me.PoolRadioButton)
        Me.Controls.Add(Me.ExportButton)
        Me.Controls.Add(Me.CanButton)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.DivList)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ExportHTML"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Internet Exports"
        Me.ResumeLayout(False)

    End Sub

End Class
