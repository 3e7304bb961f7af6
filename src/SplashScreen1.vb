Public Class SplashScreen1

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Each tick fades the splash a little. The document handlers shorten the interval to 5
        ' once the vendor page has arrived, so the fade then ends quickly. When it is gone,
        ' frmMain comes up from the half opacity its Load gave it.
        If Me.Opacity > 0.05 Then
            Me.Opacity = Me.Opacity - 0.05
        Else
            Timer1.Enabled = False
            Me.Hide()
            frmMain.Opacity = 1
        End If
    End Sub
End Class
