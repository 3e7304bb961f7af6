''' <summary>
''' Watches each page the embedded browser finishes loading and closes the form once the page text
''' contains an agreement or rejection marker.
''' </summary>
Public Class frmLicense

    Private Sub LicenseBrowser_DocumentCompleted(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles LicenseBrowser.DocumentCompleted
        If InStr(LicenseBrowser.DocumentText, "Agreement noted") > 0 Then
            Me.Close()
        ElseIf InStr(LicenseBrowser.DocumentText, "Rejection noted") > 0 Then
            Me.Close()
            ' After a rejection, the notice is shown and then End stops the whole application.
            MsgBox("Please uninstall this software if you do not agree with the agreement." & vbCrLf & vbCrLf & "Please contact us at www.vendor-portal.example/contact if you would like to change any terms of the agreement.", MsgBoxStyle.Information)
            End
        Else
            ' Any other page shows this form modally.
            Me.ShowDialog()
        End If
    End Sub
End Class
