<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class RankingReportViewer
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
    Friend WithEvents PrintButton As System.Windows.Forms.Button
    Friend WithEvents ExportButton As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.CrystalReportViewer1 = New CrystalDecisions.Windows.Forms.CrystalReportViewer
        Me.PrintButton = New System.Windows.Forms.Button
        Me.ExportButton = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'CrystalReportViewer1
        '
        Me.CrystalReportViewer1.ActiveViewIndex = -1
        Me.CrystalReportViewer1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.CrystalReportViewer1.Location = New System.Drawing.Point(0, 40)
        Me.CrystalReportViewer1.Name = "CrystalReportViewer1"
        Me.CrystalReportViewer1.ReportSource = Nothing
        Me.CrystalReportViewer1.ShowExportButton = False
        Me.CrystalReportViewer1.ShowPrintButton = False
        Me.CrystalReportViewer1.Size = New System.Drawing.Size(704, 416)
        Me.CrystalReportViewer1.TabIndex = 0
        '
        'PrintButton
        '
        Me.PrintButton.Location = New System.Drawing.Point(8, 8)
        Me.PrintButton.Name = "PrintButton"
        Me.PrintButton.Size = New System.Drawing.Size(56, 24)
        Me.PrintButton.TabIndex = 1
        Me.PrintButton.Text = "Print"
        '
        'ExportButton
        '
        Me.ExportButton.Location = New System.Drawing.Point(72, 8)
        Me.ExportButton.Name = "ExportButton"
        Me.ExportButton.Size = New System.Drawing.Size(56, 24)
        Me.ExportButton.TabIndex = 2
        Me.ExportButton.Text = "Export..."
        '
        'RankingReportViewer
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(704, 461)
        Me.Controls.Add(Me.ExportButton)
        Me.Controls.Add(Me.PrintButton)
        Me.Controls.Add(Me.CrystalReportViewer1)
        Me.Name = "RankingReportViewer"
        Me.Text = "Pool Ranking Report Viewer"
        Me.ResumeLayout(False)

    End Sub

End Class
