' Lets the user pick a dump file and start or stop an analysis run, and scans permission text for
' a named file. Browse puts the chosen path in txtFileName and enables Start. Start works as a
' toggle through the shared working flag: it locks controls while analyze runs, then unlocks them
' and, once remaining drops below 1, blocks further analysis and shows the license tab. checkperms
' appends HTML list items to the shared funcPass string.
Imports System.Management
Imports System.Security.Cryptography
Imports System.Runtime.InteropServices

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private Sub cmdBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowse.Click

        Dim OpenFileDialog1 As New OpenFileDialog()
        OpenFileDialog1.Filter = "All files (*.*)|*.*|Dump Files(*.TXT;*.DMP;)|*.TXT;*.DMP"
        ' FilterIndex is 1-based, so 2 makes the TXT/DMP filter the default.
        OpenFileDialog1.FilterIndex = 2
        OpenFileDialog1.RestoreDirectory = False

        If OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Try
                If OpenFileDialog1.CheckFileExists Then
                    txtFileName.Text = OpenFileDialog1.FileName
                    cmdStart.Enabled = True
                Else
                    MessageBox.Show("File does not exist or a disk has a problem", "File Problem", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            Catch Ex As Exception
                MessageBox.Show("Cannot read file from disk. " & Ex.Message)
            Finally
            End Try

        End If

    End Sub

    Private Sub cmdStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStart.Click

        ' A click while idle starts a run; a click while working is set takes the Else branch and
        ' stops it.
        If Not (working) Then
            ' SelectedIndex is -1 when no computer type is chosen, so a run cannot start without
            ' one.
            If cboCompType.SelectedIndex < 0 Then
                MsgBox("Please select a computer type", MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            working = True
            cmdStart.Text = "Stop"
            cmdFolderAnalyze.Enabled = False
            cmdSave.Enabled = False
            cmdFeedback.Enabled = False
            cmdBrowse.Enabled = False
            cboCompType.Enabled = False

            stoploop = True
            ' The lines below run only after analyze returns.
            analyze()

            cmdSave.Enabled = True
            cmdFeedback.Enabled = True
            cmdBrowse.Enabled = True
            cboCompType.Enabled = True

            ' When remaining is below 1, for example 0 after the last licensed analysis, every
            ' analysis entry point is disabled. The license page is then loaded with the license
            ' value, and tab index 3 is selected and renamed.
            If remaining < 1 Then
                cmdStart.Enabled = False
                cmdBrowse.Enabled = False
                cmdFolderAnalyze.Enabled = False
                statsBrowser.Navigate("https://www.license-portal.example/WinLicense?license=" & license)
                MsgBox("The licensed number of analyses have been completed.  Please renew or upgrade your license.", MsgBoxStyle.Information)
                TabControl1.SelectTab(3)
                TabControl1.TabPages(3).Text = "License Exceeded"
            End If
        Else
            ' The stop branch restores the idle caption, clears working and re-enables folder
            ' analysis. It then applies the same license check as the start branch.
            cmdStart.Text = "Analyze 1 dump"
            working = False
            stoploop = True
            cmdSave.Enabled = True
            cmdFolderAnalyze.Enabled = True
            cmdFeedback.Enabled = True
            cmdBrowse.Enabled = True
            cboCompType.Enabled = True
            If remaining < 1 Then
                cmdStart.Enabled = False
                cmdBrowse.Enabled = False
                cmdFolderAnalyze.Enabled = False
                statsBrowser.Navigate("https://www.license-portal.example/WinLicense?license=" & license)
                MsgBox("The licensed number of analyses have been completed.  Please renew or upgrade your license.", MsgBoxStyle.Information)
                TabControl1.SelectTab(3)
                TabControl1.TabPages(3).Text = "License Exceeded"
            End If
        End If
    End Sub

    Public Function checkperms(ByVal File As String, ByRef contents As String, Optional ByVal noRead As Boolean = False) As Object

        ' Both strings are uppercased, so the match ignores case; nothing is appended when File
        ' does not occur in contents.
        If InStr(1, UCase(contents), UCase(File)) > 0 Then

            Dim perms As String
            ' InStr is 1-based and Substring is 0-based, hence the -1. A match at position 5 gives
            ' Substring(4), which starts at the file name.
            perms = contents.ToString.Substring(InStr(UCase(contents), UCase(File)) - 1)
            ' Cuts at the first blank line so only this file's block is scanned. If the pair
            ' starts at position 10, Substring(0, 10) keeps the text up to and including that CR.
            If InStr(perms, vbCrLf & vbCrLf) > 0 Then perms = perms.ToString.Substring(0, InStr(perms.ToString, vbCrLf & vbCrLf))
            Dim flagpass1 As Boolean = True

            ' Each test is independent, so one file can add several list items.
            If InStr(LCase(perms), "\users:r") > 0 Then
                ' With noRead set, read access is reported as a concern instead of as acceptable.
                If noRead = False Then funcPass = funcPass & "<li>All users can read " & File & " :-)" Else funcPass = funcPass & "<li>All users have access to the system utility, " & File & " :-("
                flagpass1 = False
            End If
            If InStr(LCase(perms), "\users:c") > 0 Then
                funcPass = funcPass & "<li>" & File & " can be changed by any user :-("
                flagpass1 = False
            End If
            If InStr(LCase(perms), "\users:f") > 0 Then
                funcPass = funcPass & "<li>All users have full permission on " & File & " :-("
                flagpass1 = False
            End If
            ' The same three checks are repeated for Everyone.
            If InStr(LCase(perms), "everyone:r") > 0 Then
                If noRead = False Then funcPass = funcPass & "<li>Everyone can read " & File & " :-)" Else funcPass = funcPass & "<li>Everyone has access to the system utility, " & File & " :-("
                flagpass1 = False
            End If
            If InStr(LCase(perms), "everyone:c") > 0 Then
                funcPass = funcPass & "<li>" & File & " can be changed by any user :-("
                flagpass1 = False
            End If
            If InStr(LCase(perms), "everyone:f") > 0 Then
                funcPass = funcPass & "<li>All users have full permission on " & File & " :-("
                flagpass1 = False
            End If

        End If

    End Function

End Class
