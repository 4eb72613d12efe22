Partial Class FieldReportViewer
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

    Friend WithEvents CrystalReportViewer1 As _
        CrystalDecisions.Windows.Forms.CrystalReportViewer
    Friend WithEvents ReportList As System.Windows.Forms.ComboBox
    Friend WithEvents BuildButton As System.Windows.Forms.Button

    Friend WithEvents ReportStatusLabel As System.Windows.Forms.Label
    Friend WithEvents ExportButton As System.Windows.Forms.Button

    Friend WithEvents PrintButton As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.CrystalReportViewer1 = New CrystalDecisions.Windows.Forms.CrystalReportViewer
        Me.ReportList = New System.Windows.Forms.ComboBox
        Me.BuildButton = New System.Windows.Forms.Button
        Me.ReportStatusLabel = New System.Windows.Forms.Label
        Me.ExportButton = New System.Windows.Forms.Button
        Me.PrintButton = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'CrystalReportViewer1
        '
        Me.CrystalReportViewer1.ActiveViewIndex = -1
        Me.CrystalReportViewer1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CrystalReportViewer1.Location = New System.Drawing.Point(0, 40)
        Me.CrystalReportViewer1.Name = "CrystalReportViewer1"
        Me.CrystalReportViewer1.ReportSource = Nothing
        Me.CrystalReportViewer1.ShowExportButton = False
        Me.CrystalReportViewer1.ShowPrintButton = False
        Me.CrystalReportViewer1.Size = New System.Drawing.Size(632, 400)
        Me.CrystalReportViewer1.TabIndex = 0
        '
        'ReportList
        '
        Me.ReportList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ReportList.Location = New System.Drawing.Point(128, 8)
        Me.ReportList.Name = "ReportList"
        Me.ReportList.Size = New System.Drawing.Size(144, 21)
        Me.ReportList.TabIndex = 1
        '
        'BuildButton
        '
        Me.BuildButton.Location = New System.Drawing.Point(8, 8)
        Me.BuildButton.Name = "BuildButton"
        Me.BuildButton.Size = New System.Drawing.Size(120, 24)
        Me.BuildButton.TabIndex = 2
        Me.BuildButton.Text = "Build Timeslot Report"
        '
        'ReportStatusLabel
        '
        Me.ReportStatusLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ReportStatusLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ReportStatusLabel.Location = New System.Drawing.Point(280, 8)
        Me.ReportStatusLabel.Name = "ReportStatusLabel"
        Me.ReportStatusLabel.Size = New System.Drawing.Size(352, 32)
        Me.ReportStatusLabel.TabIndex = 3
        '
        'ExportButton
        '
        Me.ExportButton.Enabled = False
        Me.ExportButton.Location = New System.Drawing.Point(328, 40)
        Me.ExportButton.Name = "ExportButton"
        Me.ExportButton.Size = New System.Drawing.Size(56, 24)
        Me.ExportButton.TabIndex = 9
        Me.ExportButton.Text = "Export..."
        '
        'PrintButton
        '
        Me.PrintButton.Enabled = False
        Me.PrintButton.Location = New System.Drawing.Point(264, 40)
        Me.PrintButton.Name = "PrintButton"
        Me.PrintButton.Size = New System.Drawing.Size(56, 24)
        Me.PrintButton.TabIndex = 8
        Me.PrintButton.Text = "Print"
        '
        'FieldReportViewer
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(632, 445)
        Me.Controls.Add(Me.ExportButton)
        Me.Controls.Add(Me.PrintButton)
        Me.Controls.Add(Me.ReportStatusLabel)
        Me.Controls.Add(Me.BuildButton)
        Me.Controls.Add(Me.ReportList)
        Me.Controls.Add(Me.CrystalReportViewer1)
        Me.Name = "FieldReportViewer"
        Me.ShowInTaskbar = False
        Me.Text = "Timeslot Report Viewer"
        Me.ResumeLayout(False)

    End Sub

End Class
