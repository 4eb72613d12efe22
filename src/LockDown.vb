Public Class LockDown

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If AppController.getRegistrar().performLockdownRemoval(Trim(TextBox1.Text)) Then
            MsgBox("Lock Down Successfully Removed.")
            Me.Close()
        Else
            MsgBox("This Lock Down Removal Key has either expired or is invalid.")
        End If

    End Sub

End Class
