<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class GameReportViewer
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
    Friend WithEvents CrystalReportViewer1 As CrystalDecisions.Windows.Forms.CrystalReportViewer
    Friend WithEvents ReportList As System.Windows.Forms.ComboBox
    Friend WithEvents BuildButton As System.Windows.Forms.Button
    Friend WithEvents ReportStatusLabel As System.Windows.Forms.Label
    Friend WithEvents IncludeByeCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents PrintButton As System.Windows.Forms.Button
    Friend WithEvents ExportButton As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(GameReportViewer))
        Me.ReportList = New System.Windows.Forms.ComboBox
        Me.CrystalReportViewer1 = New CrystalDecisions.Windows.Forms.CrystalReportViewer
        Me.BuildButton = New System.Windows.Forms.Button
        Me.ReportStatusLabel = New System.Windows.Forms.Label
        Me.PrintButton = New System.Windows.Forms.Button
        Me.ExportButton = New System.Windows.Forms.Button
        Me.IncludeByeCheckBox = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'ReportList
        '
        Me.ReportList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ReportList.Location = New System.Drawing.Point(160, 8)
        Me.ReportList.Name = "ReportList"
        Me.ReportList.Size = New System.Drawing.Size(152, 21)
        Me.ReportList.TabIndex = 0
        '
        'CrystalReportViewer1
        '
        Me.CrystalReportViewer1.ActiveViewIndex = -1
        Me.CrystalReportViewer1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.CrystalReportViewer1.Location = New System.Drawing.Point(0, 64)
        Me.CrystalReportViewer1.Name = "CrystalReportViewer1"
        Me.CrystalReportViewer1.ReportSource = Nothing
        Me.CrystalReportViewer1.ShowExportButton = False
        Me.CrystalReportViewer1.ShowPrintButton = False
        Me.CrystalReportViewer1.Size = New System.Drawing.Size(704, 392)
        Me.CrystalReportViewer1.TabIndex = 1
        '
        'BuildButton
        '
        Me.BuildButton.Location = New System.Drawing.Point(16, 8)
        Me.BuildButton.Name = "BuildButton"
        Me.BuildButton.Size = New System.Drawing.Size(136, 40)
        Me.BuildButton.TabIndex = 2
        Me.BuildButton.Text = "Build Game Report"
        '
        'ReportStatusLabel
        '
        Me.ReportStatusLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ReportStatusLabel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ReportStatusLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ReportStatusLabel.Location = New System.Drawing.Point(320, 8)
        Me.ReportStatusLabel.Name = "ReportStatusLabel"
        Me.ReportStatusLabel.Size = New System.Drawing.Size(376, 40)
        Me.ReportStatusLabel.TabIndex = 3
        '
        'PrintButton
        '
        Me.PrintButton.Enabled = False
        Me.PrintButton.Location = New System.Drawing.Point(272, 64)
        Me.PrintButton.Name = "PrintButton"
        Me.PrintButton.Size = New System.Drawing.Size(56, 24)
        Me.PrintButton.TabIndex = 4
        Me.PrintButton.Text = "Print"
        '
        'ExportButton
        '
        Me.ExportButton.Enabled = False
        Me.ExportButton.Location = New System.Drawing.Point(336, 64)
        Me.ExportButton.Name = "ExportButton"
        Me.ExportButton.Size = New System.Drawing.Size(56, 24)
        Me.ExportButton.TabIndex = 5
        Me.ExportButton.Text = "Export..."
        '
        'IncludeByeCheckBox
        '
        Me.IncludeByeCheckBox.Location = New System.Drawing.Point(160, 32)
        Me.IncludeByeCheckBox.Name = "IncludeByeCheckBox"
        Me.IncludeByeCheckBox.Size = New System.Drawing.Size(128, 16)
        Me.IncludeByeCheckBox.TabIndex = 6
        Me.IncludeByeCheckBox.Text = "Include BYE Games"
        '
        'GameReportViewer
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(704, 461)
        Me.Controls.Add(Me.IncludeByeCheckBox)
        Me.Controls.Add(Me.ExportButton)
        Me.Controls.Add(Me.PrintButton)
        Me.Controls.Add(Me.ReportStatusLabel)
        Me.Controls.Add(Me.BuildButton)
        Me.Controls.Add(Me.CrystalReportViewer1)
        Me.Controls.Add(Me.ReportList)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "GameReportViewer"
        Me.Text = "Game Report Viewer"
        Me.ResumeLayout(False)

    End Sub

End Class
