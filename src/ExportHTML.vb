Option Strict On
Option Compare Binary
Option Explicit On

Imports VB = Microsoft.VisualBasic

''' <summary>
''' Form that writes one division's bracket, pool schedules or pool rankings to an HTML file the
''' user picks. The designer part supplies its radio buttons, division list and save dialog.
''' </summary>
Public Class ExportHTML
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

#End Region

#Region "Instance Variables"

#End Region

#Region "Methods"
    ''' <summary>
    ''' The default filename is the division name plus a suffix for the checked export type:
    ''' division "U12" with Pool Results checked proposes "U12_rank.html". The chosen HTML goes to
    ''' disk in one Print call, and the form closes only when that write succeeds.
    ''' </summary>
    Private Sub ExportButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportButton.Click
        ' Ensure that the output filename ends with .html extension.
        SaveFileDialog1.AddExtension = True
        SaveFileDialog1.CheckPathExists = True
        ' Filter entries come in description|pattern pairs, so the dialog offers two choices,
        ' .html and .htm.
        SaveFileDialog1.Filter = "*.html|*.html|*.htm|*.htm"
        Dim div As Division
        div = CType(DivList.SelectedItem, Division)
        ' Set the output filename to the selected division's name.
        SaveFileDialog1.FileName = div.Name
        Dim hasErrors As Boolean = False
        If (BracketRadioButton.Checked) Then
            ' Indicate the export type in the filename.
            SaveFileDialog1.FileName += "_bracket.html"
        ElseIf (PoolRankRadioButton.Checked) Then
            ' Indicate the export type in the filename.
            SaveFileDialog1.FileName += "_rank.html"
        ElseIf (PoolRadioButton.Checked) Then
            ' Indicate the export type in the filename.
            SaveFileDialog1.FileName += "_pool.html"
        Else
            ' Reached when no radio button is checked. This can happen after
            ' DivList_SelectedIndexChanged unchecks the bracket option for a division that has no
            ' bracket.
            MsgBox("You must select an export type.", , Nothing)
            hasErrors = True
        End If

        If (Not hasErrors) Then
            ' Allow the user to set the output filename.
            If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
                Dim fileNum As Int16
                Try
                    ' FreeFile gives an unused VB file number, which FileOpen, Print and FileClose
                    ' then share.
                    fileNum = CType(FreeFile(), Int16)
                    FileOpen(fileNum, SaveFileDialog1.FileName, OpenMode.Output)
                    ' Generate the HTML.
                    If (Me.BracketRadioButton.Checked) Then
                        Print(fileNum, HTMLFactory.generateBracketHTML(div, New HTMLColorScheme(HTMLColorScheme.COLOR_SCHEME.BLUE)))
                    ElseIf (Me.PoolRankRadioButton.Checked) Then
                        Print(fileNum, HTMLFactory.generatePoolRankingHTML(div, New HTMLColorScheme(HTMLColorScheme.COLOR_SCHEME.BLUE)))
                    Else
                        Print(fileNum, HTMLFactory.generatePoolHTML(div, New HTMLColorScheme(HTMLColorScheme.COLOR_SCHEME.BLUE)))
                    End If
                    ' Success!
                    Me.Close()
                Catch ex As Exception
                    ' On failure the form stays open, so the user can choose another file or
                    ' export type and try again.
                    MsgBox("Error during export:" & ex.ToString, , Nothing)
                Finally
                    ' Runs whether or not the export succeeded, releasing the file number.
                    FileClose(fileNum)
                End Try
            End If
        End If

    End Sub

    ''' <summary>
    ''' Binds the division list and shows each division by its Name. Setting SelectedIndex to 0
    ''' requires at least one division.
    ''' </summary>
    Private Sub ExportHTML_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Load the list of divisions.
        DivList.DataSource = ivTournament.getDivisions
        DivList.DisplayMember = "Name"
        DivList.SelectedIndex = 0
    End Sub

    Private Sub CanButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CanButton.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Enables only the export types the selected division supports. An option is also unchecked
    ''' when disabled, so ExportButton_Click never acts on a choice that no longer applies.
    ''' </summary>
    Private Sub DivList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DivList.SelectedIndexChanged
        Dim div As Division
        div = CType(DivList.SelectedItem, Division)
        ' No bracket if the division is not single-elimination.
        If (Not div.hasBracket) Then
            ' No bracket exists for the selected division.
            BracketRadioButton.Checked = False
            BracketRadioButton.Enabled = False
        Else
            BracketRadioButton.Enabled = True
        End If

        ' No pool exists if the division is single-elimination.
        If (div.hasPools) Then
            PoolRadioButton.Enabled = True
            PoolRankRadioButton.Enabled = True
        Else
            PoolRadioButton.Checked = False
            PoolRankRadioButton.Checked = False
            PoolRadioButton.Enabled = False
            PoolRankRadioButton.Enabled = False
        End If
    End Sub
#End Region



End Class
