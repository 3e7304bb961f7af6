'Analysis of every dump in a folder, and saving the report
Partial Public Class frmMain
    Inherits Form

    ''' <summary>
    ''' Runs analyze() on each .txt and .dmp file of the chosen folder, in name order, while
    ''' analyses remain. cmdStart stays enabled as the Stop button of the run.
    ''' </summary>
    Private Sub cmdFolderAnalyze_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFolderAnalyze.Click
        If cboCompType.SelectedIndex < 0 Then
            MsgBox("Please select a computer type", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If FolderBrowserDialog1.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub

        Dim dumps As New List(Of String)(My.Computer.FileSystem.GetFiles(FolderBrowserDialog1.SelectedPath, FileIO.SearchOption.SearchTopLevelOnly, "*.txt", "*.dmp"))
        dumps.Sort()

        cmdSave.Enabled = False
        cmdFeedback.Enabled = False
        cmdBrowse.Enabled = False
        cboCompType.Enabled = False
        stoploop = False

        For Each dump As String In dumps
            If stoploop Or remaining < 1 Then Exit For
            txtFileName.Text = dump
            ' The file name box enables cmdStart, the Stop button here; it and analyze() re-enable
            ' cmdFolderAnalyze, which stays locked until the end.
            working = True
            cmdStart.Text = "Stop"
            cmdFolderAnalyze.Enabled = False
            analyze()
        Next

        ' A Stop click has already restored the controls; otherwise the stop branch of cmdStart
        ' does it, and locks the form when no analyses remain.
        If Not stoploop Then
            working = True
            cmdStart_Click(sender, e)
        End If
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        If printstring = "" Then Exit Sub
        Dim SaveFileDialog1 As New SaveFileDialog()
        SaveFileDialog1.Filter = "HTML files (*.html)|*.html|All files (*.*)|*.*"
        SaveFileDialog1.FileName = compname & ".html"
        If SaveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            My.Computer.FileSystem.WriteAllText(SaveFileDialog1.FileName, printstring & "</body></html>", False)
        End If
    End Sub

End Class
