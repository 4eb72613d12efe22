Public Class About
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Runs on Load, so the designer's placeholder text in RegisteredLabel is replaced before the
    ''' box is first shown.
    ''' </summary>
    Private Sub About_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Write registration status.
        displayRegStatus()

    End Sub


    ' Writes version information including registration status to the 'About' dialog.
    Public Sub displayRegStatus()
        ' The registrar is queried on every call, so calling this public method again after
        ' registering refreshes the label while the box is open.
        If AppController.getRegistrar.isFullyRegistered() Then
            RegisteredLabel.Text = "Registered Version, 1.70"
        Else
            RegisteredLabel.Text = "Unregistered Version, 1.70"
        End If

    End Sub


    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Dim sInfo As New ProcessStartInfo("http://www.solletra.com/")

        Try
            ' The URL goes to the shell's default handler, and any failure here, such as no
            ' registered browser, is caught and reported rather than escaping the dialog.
            System.Diagnostics.Process.Start(sInfo)
        Catch ex As Exception
            MsgBox("Unable to launch default browser.")
        End Try

    End Sub


    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub
End Class
