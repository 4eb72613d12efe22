Option Strict Off
Option Explicit On 
Partial Class ExportImage
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ExportImage))
        Me.DivList = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.ImageTypeList = New System.Windows.Forms.ComboBox
        Me.CanButton = New System.Windows.Forms.Button
        Me.ExportButton = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.BracketLabel = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'DivList
        '
        Me.DivList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DivList.Location = New System.Drawing.Point(120, 48)
        Me.DivList.Name = "DivList"
        Me.DivList.Size = New System.Drawing.Size(128, 21)
        Me.DivList.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(56, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 16)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Division:"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(40, 80)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Image Format:"
        '
        'ImageTypeList
        '
        Me.ImageTypeList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ImageTypeList.Location = New System.Drawing.Point(120, 80)
        Me.ImageTypeList.Name = "ImageTypeList"
        Me.ImageTypeList.Size = New System.Drawing.Size(128, 21)
        Me.ImageTypeList.TabIndex = 3
        '
        'CanButton
        '
        Me.CanButton.Location = New System.Drawing.Point(208, 128)
        Me.CanButton.Name = "CanButton"
        Me.CanButton.TabIndex = 4
        Me.CanButton.Text = "Cancel"
        '
        'ExportButton
        '
        Me.ExportButton.Location = New System.Drawing.Point(32, 128)
        Me.ExportButton.Name = "ExportButton"
        Me.ExportButton.TabIndex = 5
        Me.ExportButton.Text = "Export..."
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(24, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(272, 24)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Select Bracket to Export..."
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.FileName = "doc1"
        '
        'BracketLabel
        '
        Me.BracketLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BracketLabel.Location = New System.Drawing.Point(120, 104)
        Me.BracketLabel.Name = "BracketLabel"
        Me.BracketLabel.Size = New System.Drawing.Size(120, 16)
        Me.BracketLabel.TabIndex = 7
        Me.BracketLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ExportImage
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(320, 173)
        Me.Controls.Add(Me.BracketLabel)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ExportButton)
        Me.Controls.Add(Me.CanButton)
        Me.Controls.Add(Me.ImageTypeList)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.DivList)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ExportImage"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Export As Image..."
        Me.ResumeLayout(False)

    End Sub
    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents DivList As System.Windows.Forms.ComboBox
	Friend WithEvents ImageTypeList As System.Windows.Forms.ComboBox
	Friend WithEvents ExportButton As System.Windows.Forms.Button
	Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
	Friend WithEvents CanButton As System.Windows.Forms.Button
	Friend WithEvents BracketLabel As System.Windows.Forms.Label

#End Region

End Class
