Partial Public Class TeamNames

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

    Friend WithEvents NextButton As System.Windows.Forms.Button
    Friend WithEvents BackButton As System.Windows.Forms.Button
    Friend WithEvents TeamNamesDataGrid As System.Windows.Forms.DataGrid
    Friend WithEvents Label1 As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.NextButton = New System.Windows.Forms.Button()
        Me.BackButton = New System.Windows.Forms.Button()
        Me.TeamNamesDataGrid = New System.Windows.Forms.DataGrid()
        Me.Label1 = New System.Windows.Forms.Label()
        CType(Me.TeamNamesDataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'NextButton
        '
        Me.NextButton.Anchor = (CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles))
        Me.NextButton.Location = New System.Drawing.Point(214, 286)
        Me.NextButton.Name = "NextButton"
        Me.NextButton.TabIndex = 3
        Me.NextButton.Text = "Next >>"
        '
        'BackButton
        '
        Me.BackButton.Anchor = (CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles))
        Me.BackButton.Location = New System.Drawing.Point(16, 286)
        Me.BackButton.Name = "BackButton"
        Me.BackButton.TabIndex = 4
        Me.BackButton.Text = "<< Back"
        '
        'TeamNamesDataGrid
        '
        Me.TeamNamesDataGrid.Anchor = (CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles))
        Me.TeamNamesDataGrid.DataMember = ""
        Me.TeamNamesDataGrid.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.TeamNamesDataGrid.Location = New System.Drawing.Point(8, 32)
        Me.TeamNamesDataGrid.Name = "TeamNamesDataGrid"
        Me.TeamNamesDataGrid.Size = New System.Drawing.Size(294, 246)
        Me.TeamNamesDataGrid.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(144, 16)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Team Names:"
        '
        'TeamNames
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(312, 325)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.BackButton)
        Me.Controls.Add(Me.NextButton)
        Me.Controls.Add(Me.TeamNamesDataGrid)
        Me.Name = "TeamNames"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Team Names and Rank"
        CType(Me.TeamNamesDataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
