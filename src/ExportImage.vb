Public Class ExportImage
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Renders the selected division's bracket before the save dialog opens, then maps the chosen
    ''' format name to an ImageFormat and writes the bitmap; if the dialog is cancelled the bitmap
    ''' is not saved and the form stays open.
    ''' </summary>
    Private Sub ExportButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportButton.Click
        SaveFileDialog1.AddExtension = True
        SaveFileDialog1.CheckPathExists = True
        ' The format name serves as both description and pattern, so "PNG" gives "*.PNG|*.PNG",
        ' and AddExtension appends .PNG when the typed name has none.
        SaveFileDialog1.Filter = "*." & _
            ImageTypeList.SelectedItem & "|*." & _
            ImageTypeList.SelectedItem

        Dim div As Division = DivList.SelectedItem

        Dim format As System.Drawing.Imaging.ImageFormat
        Dim bImage As System.Drawing.Bitmap = BracketImageFactory.drawBracket(div)

        If SaveFileDialog1.ShowDialog() = DialogResult.OK Then

            ' These cases must match the names added in ExportImage_Load exactly.
            Select Case ImageTypeList.SelectedItem
                Case "BMP"
                    format = System.Drawing.Imaging.ImageFormat.Bmp
                Case "GIF"
                    format = System.Drawing.Imaging.ImageFormat.Gif
                Case "JPEG"
                    format = System.Drawing.Imaging.ImageFormat.Jpeg
                Case "PNG"
                    format = System.Drawing.Imaging.ImageFormat.Png
                Case "TIFF"
                    format = System.Drawing.Imaging.ImageFormat.Tiff
                Case "WMF"
                    format = System.Drawing.Imaging.ImageFormat.Wmf
            End Select

            bImage.Save(SaveFileDialog1.FileName, format)

            ' The form closes only after a save; a cancelled dialog keeps it open for another try.
            Me.Close()
        End If
        bImage.Dispose()

    End Sub

    Private Sub ExportImage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        DivList.DataSource = ivTournament.getDivisions
        DivList.DisplayMember = "Name"
        ' Setting the index raises SelectedIndexChanged, which sets the export controls for the
        ' first division.
        DivList.SelectedIndex = 0

        ImageTypeList.Items.Add("BMP")
        ImageTypeList.Items.Add("GIF")
        ImageTypeList.Items.Add("JPEG")
        ImageTypeList.Items.Add("PNG")
        ImageTypeList.Items.Add("TIFF")
        ImageTypeList.Items.Add("WMF")
        ImageTypeList.SelectedIndex = 0
    End Sub

    Private Sub CanButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CanButton.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Only divisions with a bracket can be exported; pool-play-only ones disable the format list
    ''' and Export and show a notice, while a null selection leaves the controls unchanged.
    ''' </summary>
    Private Sub DivList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DivList.SelectedIndexChanged
        Dim divToDraw As Division = DivList.SelectedItem
        If Not (divToDraw Is Nothing) Then
            If (divToDraw.hasBracket()) Then
                Me.ImageTypeList.Enabled = True
                Me.ExportButton.Enabled = True
                BracketLabel.Text = ""
            Else
                Me.ImageTypeList.Enabled = False
                Me.ExportButton.Enabled = False
                Me.BracketLabel.Text = "[Pool Play Only]"
            End If
        End If
    End Sub
End Class
