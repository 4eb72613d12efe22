''' <summary>
''' Dialog that lets the user pick a season results file, checks it, shows its league name and then
''' imports it. The chosen path is held in ivSelectedFile, which is cleared on load, set by Browse
''' and read by Import. The Import button starts disabled and is enabled only after
''' LUSA_Importer.isValidLUSAFile accepts the file, so doImport receives only a path that passed
''' that check.
''' </summary>
Public Class ImportSeason

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private ivSelectedFile As String

#Region "Event Handlers"

    Private Sub ImportButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportButton.Click
        LUSA_Importer.doImport(ivSelectedFile)
        Me.Close()
    End Sub

    Private Sub CloseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        Me.Close()
    End Sub

    Private Sub BrowseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BrowseButton.Click
        Dim MultiFileMode As Boolean
        MultiFileMode = False

        Me.OpenFileDialog1.Filter = "Tournament Files (*.trn)|*.trn|All Files (*.*) |*.*"
        Me.OpenFileDialog1.Filter = "SolleTra Files (*.lusa)|*.lusa"
        Me.OpenFileDialog1.FilterIndex = 1
        Me.OpenFileDialog1.DefaultExt = ".lusa"
        Me.OpenFileDialog1.CheckFileExists = True
        Me.OpenFileDialog1.CheckPathExists = True
        Me.OpenFileDialog1.Multiselect = MultiFileMode
        Me.OpenFileDialog1.AddExtension = True

        ' Cancelling the dialog leaves the earlier selection and button state as they were.
        ' Picking an invalid file disables Import even if a valid file was chosen before.
        If Me.OpenFileDialog1.ShowDialog = DialogResult.OK Then
            ivSelectedFile = Me.OpenFileDialog1.FileName
            If LUSA_Importer.isValidLUSAFile(ivSelectedFile) Then
                Me.Label2.Text = LUSA_Importer.getLeagueName(ivSelectedFile)
                Me.ImportButton.Enabled = True
            Else
                Me.ImportButton.Enabled = False
            End If
        End If
    End Sub

    Private Sub ImportSeason_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ivSelectedFile = ""
    End Sub
#End Region

End Class
