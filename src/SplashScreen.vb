''' <summary>
''' Shown modal over the main window at start by Terminal's TmrSplash. It closes by itself after
''' TmrClose's two seconds, or at once on a click.
''' </summary>
Public Class SplashScreen

    Private Sub SplashScreen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LblTitle.Text = My.Application.Info.ProductName
        LblVersion.Text = "Version " & My.Application.Info.Version.ToString
        TmrClose.Enabled = True
    End Sub

    Private Sub TmrClose_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TmrClose.Tick
        TmrClose.Enabled = False
        Me.Close()
    End Sub

    Private Sub SplashScreen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click, LblTitle.Click, LblVersion.Click
        Me.Close()
    End Sub
End Class
