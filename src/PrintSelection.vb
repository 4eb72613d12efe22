Imports System.Drawing.Printing

''' <summary>
''' The form keeps one current division and one print document. Loading the form and changing the
''' division both build a new BracketPrintDocument, so page settings made before switching division
''' stay on the replaced instance.
''' </summary>
Public Class PrintSelection

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    Private ivCurrDivision As Division
    ''' <summary>
    ''' Always created from ivCurrDivision. Print, preview and page setup all act on this instance,
    ''' so settings made in one carry over to the others until the division changes.
    ''' </summary>
    Private ivPrintDocument As BracketPrintDocument

    Private Sub PrintSelection_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'populate DivList control, select first item in list and display
        DivList.DataSource = ivTournament.getDivisions()
        DivList.DisplayMember = "Name"
        ' Index 0 assumes the division list is not empty. With no items, setting SelectedIndex to
        ' 0 throws ArgumentOutOfRangeException.
        DivList.SelectedIndex = 0
        ' Setting DataSource or SelectedIndex can already raise SelectedIndexChanged. These lines
        ' make sure the division and document are set even when that event did not fire.
        ivCurrDivision = DivList.SelectedItem()
        Call setPrintDocument()
    End Sub

    Private Sub DivList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DivList.SelectedIndexChanged
        ivCurrDivision = DivList.SelectedItem()

        'check if division has a bracket
        If ivCurrDivision.hasBracket() = True Then
            'enable print and pghbreak options
            PrintButton.Enabled = True
            PreviewButton.Enabled = True
            ' GroupBox2 holds the fit-to-page and scale options, so disabling it covers all of
            ' them.
            GroupBox2.Enabled = True
            SettingsButton.Enabled = True
            TournLabel.Text = ""
        Else
            'cannot print bracket if the bracket does not exist
            PrintButton.Enabled = False
            PreviewButton.Enabled = False
            GroupBox2.Enabled = False
            SettingsButton.Enabled = False
            TournLabel.Text = "[Pool Play Only]"
        End If
        ' The document is rebuilt even for pool-only divisions, but the buttons that would use it
        ' stay disabled.
        Call setPrintDocument()
    End Sub

    Private Sub setPrintDocument()
        'declares the current print document
        If ivCurrDivision IsNot Nothing Then
            ivPrintDocument = New BracketPrintDocument(ivCurrDivision)
        End If
    End Sub


    Private Sub PrintButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintButton.Click
        With ivPrintDocument
            'set relevant scaling parameters. Default to 100% if can't parse string value
            If FitToPageRadioButton.Checked = True Then
                .isSinglePage = True
            Else
                .isSinglePage = False
                Dim scaleValue As Short
                ' Text that is not a whole number in the Short range falls back to 100. For
                ' example "75" gives 75, while "abc" or "70000" give 100.
                If Short.TryParse(ScaleAmount.Text, scaleValue) = False Then
                    scaleValue = 100
                End If
                .printScale = scaleValue
            End If
        End With

        PrintDialog1.Document = ivPrintDocument

        'show printer dialog, print if OK pressed
        Dim result As DialogResult
        result = PrintDialog1.ShowDialog()
        ' Any result other than Cancel prints the document and closes the form.
        If result = DialogResult.Cancel Then
            'nothing
        Else
            ivPrintDocument.Print()
            Me.Close()
        End If
    End Sub

    'This event handler is for changing the page settings

    Private Sub SettingsButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SettingsButton.Click
        ' Binding the document lets the dialog edit the same PageSettings object that printing and
        ' preview later read.
        PageSetupDialog1.Document = ivPrintDocument

        'check if bracket printdocument has a defined pageSetup. If not create default PS
        If ivPrintDocument.DefaultPageSettings Is Nothing = True Then
            ivPrintDocument.DefaultPageSettings = New System.Drawing.Printing.PageSettings()
        End If

        PageSetupDialog1.PageSettings = ivPrintDocument.DefaultPageSettings
        PageSetupDialog1.ShowDialog()
    End Sub

    Private Sub PreviewButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PreviewButton.Click
        With ivPrintDocument
            'set relevant scaling parameters. Default to 100% if can't parse string value
            If FitToPageRadioButton.Checked = True Then
                .isSinglePage = True
            Else
                .isSinglePage = False
                Dim scaleValue As Short
                If Short.TryParse(ScaleAmount.Text, scaleValue) = False Then
                    scaleValue = 100
                End If
                .printScale = scaleValue
            End If
        End With

        PrintPreviewDialog1.Document = ivPrintDocument

        PrintPreviewDialog1.ShowDialog()
    End Sub

    Private Sub FitToPageRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FitToPageRadioButton.CheckedChanged
        ' The scale box is only read when the scale option is chosen.
        ScaleAmount.Enabled = False
        PercLabel.Enabled = False
    End Sub

    Private Sub ScaleBracketRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScaleBracketRadioButton.CheckedChanged
        ScaleAmount.Enabled = True
        PercLabel.Enabled = True
    End Sub

    Private Sub CanButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CanButton.Click
        ' Closes without printing. Page settings on the current document are not kept anywhere
        ' else.
        Me.Close()
    End Sub

End Class
