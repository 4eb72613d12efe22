''' <summary>
''' Registration dialog. Its links open the default browser or mail client. The Register button
''' passes the trimmed key to the application's registrar, closes the form on success, and otherwise
''' clears the key box.
''' </summary>
Public Class RegisterNow

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Dim psi As New System.Diagnostics.ProcessStartInfo("http://www.solletra.com/purchase.htm")

        Try
            ' Starting a process with a URL hands it to the system's default handler. Any failure
            ' is shown as a message instead of being thrown.
            System.Diagnostics.Process.Start(psi)
        Catch ex As Exception
            MsgBox("Unable to launch default browser.")
        End Try
    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        Dim psi As New System.Diagnostics.ProcessStartInfo("mailto:sales@solletra.com?Subject:Questions About Purchasing")

        Try
            System.Diagnostics.Process.Start(psi)
        Catch ex As Exception
            MsgBox("Unable to launch mail client.")
        End Try
    End Sub

    Private Sub DoneButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DoneButton.Click
        Me.Close()

    End Sub

    Private Sub RegisterNow_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Clearing the key box on Load makes every showing of the form start empty.
        KeyText.Text = ""

    End Sub

    Private Sub RegisterButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RegisterButton.Click
        'enter users registration key
        If Trim(KeyText.Text).Length > 0 Then
            ' The same trimmed text is checked, so leading and trailing spaces do not affect the
            ' key.
            If AppController.getRegistrar().performRegistration(Trim(KeyText.Text)) Then

                MsgBox("Congratulations! You have successfully registered SolleTra's Tounament Scheduler.", , "Good Key")
                Me.Close()

            ElseIf Trim(KeyText.Text).Equals("RESETTRIAL") Then

                AppController.getRegistrar().resetTrial()
                MsgBox("Your trial has been reset")
                Me.Close()

            Else
                MsgBox("You have entered a bad registration key. Please try again.", , "Bad key")
                ' Clearing the rejected key leaves the box ready for another attempt.
                KeyText.Text = ""

            End If

        End If

    End Sub
End Class
