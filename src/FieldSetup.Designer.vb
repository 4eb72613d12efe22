Partial Public Class FieldSetup
    Inherits System.Windows.Forms.Form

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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents NextButton As System.Windows.Forms.Button
    Friend WithEvents BackButton As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DefaultFieldNames As System.Windows.Forms.ComboBox
    Friend WithEvents RemoveField As System.Windows.Forms.Button
    Friend WithEvents AddField As System.Windows.Forms.Button
    Friend WithEvents FieldNameDataGrid As System.Windows.Forms.DataGrid
    Friend WithEvents Label1 As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.NextButton = New System.Windows.Forms.Button()
        Me.BackButton = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.DefaultFieldNames = New System.Windows.Forms.ComboBox()
        Me.RemoveField = New System.Windows.Forms.Button()
        Me.AddField = New System.Windows.Forms.Button()
        Me.FieldNameDataGrid = New System.Windows.Forms.DataGrid()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        CType(Me.FieldNameDataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'NextButton
        '
        Me.NextButton.Location = New System.Drawing.Point(264, 296)
        Me.NextButton.Name = "NextButton"
        Me.NextButton.Size = New System.Drawing.Size(80, 24)
        Me.NextButton.TabIndex = 0
        Me.NextButton.Text = "Next >>"
        '
        'BackButton
        '
        Me.BackButton.Location = New System.Drawing.Point(24, 296)
        Me.BackButton.Name = "BackButton"
        Me.BackButton.Size = New System.Drawing.Size(80, 23)
        Me.BackButton.TabIndex = 1
        Me.BackButton.Text = "<< Back"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label2, Me.DefaultFieldNames, Me.RemoveField, Me.AddField, Me.FieldNameDataGrid})
        Me.GroupBox1.Location = New System.Drawing.Point(8, 40)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(360, 240)
        Me.GroupBox1.TabIndex = 12
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Playing Areas"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(240, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(112, 16)
        Me.Label2.TabIndex = 31
        Me.Label2.Text = "Default Name:"
        '
        'DefaultFieldNames
        '
        Me.DefaultFieldNames.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DefaultFieldNames.Location = New System.Drawing.Point(256, 48)
        Me.DefaultFieldNames.Name = "DefaultFieldNames"
        Me.DefaultFieldNames.Size = New System.Drawing.Size(96, 21)
        Me.DefaultFieldNames.TabIndex = 30
        '
        'RemoveField
        '
        Me.RemoveField.Location = New System.Drawing.Point(248, 112)
        Me.RemoveField.Name = "RemoveField"
        Me.RemoveField.Size = New System.Drawing.Size(88, 23)
        Me.RemoveField.TabIndex = 29
        Me.RemoveField.Text = "Remove"
        '
        'AddField
        '
        Me.AddField.Location = New System.Drawing.Point(248, 88)
        Me.AddField.Name = "AddField"
        Me.AddField.Size = New System.Drawing.Size(88, 23)
        Me.AddField.TabIndex = 28
        Me.AddField.Text = "Add"
        '
        'FieldNameDataGrid
        '
        Me.FieldNameDataGrid.DataMember = ""
        Me.FieldNameDataGrid.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.FieldNameDataGrid.Location = New System.Drawing.Point(16, 24)
        Me.FieldNameDataGrid.Name = "FieldNameDataGrid"
        Me.FieldNameDataGrid.Size = New System.Drawing.Size(216, 200)
        Me.FieldNameDataGrid.TabIndex = 27
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(16, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(304, 24)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Create The Fields To Be Used..."
        '
        'FieldSetup
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(376, 341)
        Me.ControlBox = False
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.GroupBox1, Me.BackButton, Me.NextButton})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "FieldSetup"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Field Setup"
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.FieldNameDataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
