''' <summary>
''' Closes the form on any click or key press on the form itself, while clicks on the listed
''' controls instead start the target each holds in its Tag.
''' </summary>
Public Class About

    Private Sub About_Click(sender As Object, e As EventArgs) Handles MyBase.Click
        Me.Close()
    End Sub


    Private Sub About_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Me.Close()
    End Sub

    Private Sub PBTorbetor_Click(sender As Object, e As EventArgs) Handles PBFuturanet.Click, PBMailQuabetra.Click, LblVersion.Click, PBTorbetor.Click
        Try
            ' Tag is passed late-bound, and any exception from starting it is swallowed, so a
            ' failed launch does nothing and leaves the form open.
            Diagnostics.Process.Start(sender.tag)
        Catch ex As Exception
        End Try
    End Sub
End Class
