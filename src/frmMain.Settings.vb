Imports System.Text
Imports System.Security.Cryptography
Imports Microsoft.Win32
Imports System.IO
Imports System.Drawing.Printing
Imports System.Environment

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs when the statistics page has loaded. The page can carry a count between
    ''' "&lt;!--remaining" and "end remaining--&gt;". That count is stored in the LocalMachine
    ''' registry and drives the folder-analysis button. The page can also carry the upgrade and
    ''' license-exceeded markers checked below.
    ''' </summary>
    Private Sub statsBrowser_DocumentCompleted(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles statsBrowser.DocumentCompleted
        ' The splash timer interval is set to 5, and the form is re-enabled whether or not the
        ' page carries any markers.
        SplashScreen1.Timer1.Interval = 5

        Me.Enabled = True

        If InStr(statsBrowser.DocumentText, "<!--remaining") > 0 Then
            ' InStr is 1-based, so adding the marker length and subtracting 1 gives the 0-based
            ' index just past "<!--remaining". For example, with the marker at position 1 (13
            ' characters) and "end remaining-->" at position 20, this takes Substring(13, 20 -
            ' 14), six characters, and then trims them.
            Dim tempremaining As Object = Trim(statsBrowser.DocumentText.Substring(InStr(statsBrowser.DocumentText, "<!--remaining") + Len("<!--remaining") - 1, InStr(statsBrowser.DocumentText, "end remaining-->") - (InStr(statsBrowser.DocumentText, "<!--remaining") + Len("<!--remaining"))))
            If IsNumeric(tempremaining) Then
                ' The stored count only goes down unless the page also has the upgrade marker,
                ' which lets it be replaced by a higher value.
                If tempremaining <> "" And (tempremaining < remaining Or InStr(statsBrowser.DocumentText, "<!--upgrade-->") > 0) Then
                    remaining = tempremaining
                End If


                ' On upgrade, the buttons are re-enabled and the new count is written before the
                ' message box. Application.Restart then relaunches the program, which reads the
                ' updated registry value on the next start.
                If (InStr(statsBrowser.DocumentText, "<!--upgrade-->") > 0) Then
                    cmdStart.Enabled = True
                    cmdBrowse.Enabled = True
                    cmdFolderAnalyze.Enabled = True
                    ' WriteToRegistry catches its own errors and returns False, so a write denied
                    ' under LocalMachine does not stop this handler.
                    Dim blah = WriteToRegistry(RegistryHive.LocalMachine, "SOFTWARE\BrireTor\WindowsAnalyzer\", "Remaining", remaining)
                    If (blah = True) Then
                    End If

                    MsgBox("Your license upgrade has been configured." & vbCrLf & "The application will now close and restart to apply the upgrade.", MsgBoxStyle.Information)
                    Application.Restart()

                    TabControl1.SelectTab(3)
                    TabControl1.TabPages(3).Text = "Statistics"
                End If

                ' The count is written again on every numeric response, even if it did not change.
                Dim bullshit = WriteToRegistry(RegistryHive.LocalMachine, "SOFTWARE\BrireTor\WindowsAnalyzer\", "Remaining", remaining)
                If (bullshit = True) Then
                End If

                ' At 100 or more, folder analysis is unlimited. From 1 to 99, the label shows the
                ' count; for example, 5 gives "Browse && Analyze 5 dumps in folder", where "&&"
                ' displays a single ampersand. Below 1, the button is disabled. The 1 to 99 branch
                ' leaves the Enabled state as it was.
                If remaining < 100 Then
                    If remaining < 1 Then
                        cmdFolderAnalyze.Enabled = False
                        cmdFolderAnalyze.Text = "Upgrade License for Folder Analysis"
                    Else
                        cmdFolderAnalyze.Text = "Browse && Analyze " & remaining & " dumps in folder"
                    End If
                Else
                    cmdFolderAnalyze.Enabled = True
                    cmdFolderAnalyze.Text = "Browse && Analyze all dumps in folder"
                End If
            End If
        End If

        ' Checked separately from the count block, so it applies even when the page has no numeric
        ' remaining value.
        If InStr(statsBrowser.DocumentText, "<!--license exceeded-->") > 0 Then
            exceededLicense()
        End If

        lblLoading.Visible = False
        lblStatus.Text = "Statistics updated on Statistics tab."
        Dim tempstring As String = statsBrowser.DocumentText

        If InStr(tempstring, "*BUILD") > 0 Then
            If InStr(tempstring, "*BUILD " & currentversion & "*") <= 0 Then
            End If
        End If


    End Sub

    ''' <summary>
    ''' A download starts only when the page already loaded in WebBrowser2 contains the
    ''' outdated-analyzer marker. Otherwise the click only repaints the form.
    ''' </summary>
    Private Sub cmdUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdate.Click
        Invalidate()

        If InStr(WebBrowser2.DocumentText, "<!--outdated analyzer-->") > 0 Then

            downloadupdate()
        End If

    End Sub
    Private Sub downloadupdate()
        ' The request is a form-encoded POST. Each field value is "1" followed by HexIt of the
        ' value, and the code is passed through hash before HexIt. Appending Now() to the query
        ' string makes every URL distinct.
        WebBrowser1.Navigate("https://updates.analyzer.example/wincheckdl/updatezipwin.asp?now=" & Now(), "", Encoding.UTF8.GetBytes("license=1" & HexIt(license) & "&code=1" & HexIt(hash(code)) & "&domain=1" & HexIt(domain)), "Content-Type: application/x-www-form-urlencoded" & vbCrLf & "user-agent: WindowsAnalyzer" & vbCrLf)

    End Sub
    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick
        savesettings()
    End Sub

    ''' <summary>
    ''' Each policy control re-runs highlightRows so the grid's coral cells match the new limit, and
    ''' then saves. The password-history handler does the same two calls in the reverse order.
    ''' </summary>
    Private Sub polMinLen_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles polMinLen.ValueChanged
        highlightRows()
        savesettings()
    End Sub

    Private Sub polMinAge_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles polMinAge.ValueChanged
        highlightRows()
        savesettings()
    End Sub

    Private Sub polMaxAge_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles polMaxAge.ValueChanged
        highlightRows()
        savesettings()
    End Sub

    Private Sub polHist_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles polHist.ValueChanged
        savesettings()
        highlightRows()
    End Sub

    Private Sub polThreshold_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles polThreshold.ValueChanged
        highlightRows()
        savesettings()
    End Sub

    Private Sub polDuration_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles polDuration.ValueChanged
        highlightRows()
        savesettings()
    End Sub
    ''' <summary>
    ''' Reads WinAnalyzer.ini from the per-user application data folder. Each setting is stored as
    ''' "Name=value." and ends at the first period after the equals sign. Any exception, such as a
    ''' missing file, is swallowed, and the controls keep their current values. isReading stays True
    ''' until the end, even on failure.
    ''' </summary>
    Sub loadsettings()
        isReading = True
        Try
            Dim reader = My.Computer.FileSystem.OpenTextFileReader(Application.LocalUserAppDataPath & "\WinAnalyzer.ini")

            Dim settings As String
            settings = reader.ReadToEnd
            ' The test "> 1" only matches a key that does not start at the very first character of
            ' the file.
            If InStr(1, settings, "Lockout Duration=") > 1 Then
                ' x is the 1-based position of the value's first character. For example, with
                ' "Lockout Duration=" found at position 4 (17 characters), x is 21. If the period
                ' is at 23, Substring(20, 2) returns the two digits between them.
                Dim x As Integer = InStr(1, settings, "Lockout Duration=") + "Lockout Duration=".Length
                If InStr(x, settings, ".") > 1 Then
                    Dim y As Integer = InStr(x, settings, ".")
                    If IsNumeric(settings.Substring(x - 1, y - x)) Then
                        ' Values outside the control's Minimum and Maximum are skipped rather than
                        ' assigned, since NumericUpDown rejects them. An assignment that does
                        ' change the value raises ValueChanged, so highlightRows and savesettings
                        ' run while isReading is True.
                        If settings.Substring(x - 1, y - x) >= Convert.ToDouble(polDuration.Minimum) And settings.Substring(x - 1, y - x) <= Convert.ToDouble(polDuration.Maximum) Then polDuration.Value = settings.Substring(x - 1, y - x)
                    End If
                End If
            End If
            If InStr(1, settings, "Lockout Threshold=") > 1 Then
                Dim x As Integer = InStr(1, settings, "Lockout Threshold=") + "Lockout Threshold=".Length
                If InStr(x, settings, ".") > 1 Then
                    Dim y As Integer = InStr(x, settings, ".")
                    If IsNumeric(settings.Substring(x - 1, y - x)) Then
                        If settings.Substring(x - 1, y - x) >= Convert.ToDouble(polThreshold.Minimum) And settings.Substring(x - 1, y - x) <= Convert.ToDouble(polThreshold.Maximum) Then polThreshold.Value = settings.Substring(x - 1, y - x)
                    End If
                End If
            End If
            If InStr(1, settings, "Password History=") > 1 Then
                Dim x As Integer = InStr(1, settings, "Password History=") + "Password History=".Length
                If InStr(x, settings, ".") > 1 Then
                    Dim y As Integer = InStr(x, settings, ".")
                    If IsNumeric(settings.Substring(x - 1, y - x)) Then
                        If settings.Substring(x - 1, y - x) >= Convert.ToDouble(polHist.Minimum) And settings.Substring(x - 1, y - x) <= Convert.ToDouble(polHist.Maximum) Then polHist.Value = settings.Substring(x - 1, y - x)
                    End If
                End If
            End If
            If InStr(1, settings, "Max Password Age=") > 1 Then
                Dim x As Integer = InStr(1, settings, "Max Password Age=") + "Max Password Age=".Length
                If InStr(x, settings, ".") > 1 Then
                    Dim y As Integer = InStr(x, settings, ".")
                    If IsNumeric(settings.Substring(x - 1, y - x)) Then
                        If settings.Substring(x - 1, y - x) >= Convert.ToDouble(polMaxAge.Minimum) And settings.Substring(x - 1, y - x) <= Convert.ToDouble(polMaxAge.Maximum) Then polMaxAge.Value = settings.Substring(x - 1, y - x)
                    End If
                End If
            End If
            If InStr(1, settings, "Min Password Age=") > 1 Then
                Dim x As Integer = InStr(1, settings, "Min Password Age=") + "Min Password Age=".Length
                If InStr(x, settings, ".") > 1 Then
                    Dim y As Integer = InStr(x, settings, ".")
                    If IsNumeric(settings.Substring(x - 1, y - x)) Then
                        If settings.Substring(x - 1, y - x) >= Convert.ToDouble(polMinAge.Minimum) And settings.Substring(x - 1, y - x) <= Convert.ToDouble(polMinAge.Maximum) Then polMinAge.Value = settings.Substring(x - 1, y - x)
                    End If
                End If
            End If
            If InStr(1, settings, "Min Password Length=") > 1 Then
                Dim x As Integer = InStr(1, settings, "Min Password Length=") + "Min Password Length=".Length
                If InStr(x, settings, ".") > 1 Then
                    Dim y As Integer = InStr(x, settings, ".")
                    If IsNumeric(settings.Substring(x - 1, y - x)) Then
                        If settings.Substring(x - 1, y - x) >= Convert.ToDouble(polMinLen.Minimum) And settings.Substring(x - 1, y - x) <= Convert.ToDouble(polMinLen.Maximum) Then polMinLen.Value = settings.Substring(x - 1, y - x)
                    End If
                End If
            End If


            reader.Close()
        Catch ex As Exception

        End Try
        isReading = False
    End Sub

    ''' <summary>
    ''' Turns a numeric Windows file-time string into a sortable "s" timestamp (yyyy-MM-ddTHH:mm:ss)
    ''' in local time. "0", values above the cutoff below, and any conversion error give "never".
    ''' Text that is not numeric gives "bad format", and blank input gives "undefined".
    ''' </summary>
    Public Function fixdate(ByVal datestring) As String
        Try
            fixdate = ""
            datestring = Microsoft.VisualBasic.Trim(datestring)
            If datestring <> "" Then
                If datestring = "0" Then
                    fixdate = "never"
                Else
                    If IsNumeric(datestring) Then
                        ' Adding 0 makes the comparison numeric. Values above this bound are
                        ' reported as "never" without calling FromFileTime.
                        If datestring + 0 > 223372036854770000 Then
                            fixdate = "never"
                            Exit Function
                        End If

                        fixdate = Date.FromFileTime(datestring).ToString("s")


                        Exit Function
                    Else
                        fixdate = "bad format"
                    End If
                End If
            Else
                fixdate = "undefined"
            End If


        Catch ex As Exception
            fixdate = "never"
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' Returns "yes" only for numeric input greater than 0. Blank, non-numeric, zero and negative
    ''' inputs all give "no".
    ''' </summary>
    Public Function admincount(ByVal inp As String)
        admincount = "no"
        If inp <> "" Then
            If IsNumeric(inp) Then
                If inp > 0 Then admincount = "yes"
            End If
        End If
    End Function
    ''' <summary>
    ''' Maps the hive enum to its root key and opens the subkey for writing, creating it when the
    ''' open returns Nothing. It then sets the value. Any exception, such as a denied write, returns
    ''' False instead of propagating.
    ''' </summary>
    Public Function WriteToRegistry(ByVal ParentKeyHive As Microsoft.Win32.RegistryHive, ByVal SubKeyName As String, ByVal ValueName As String, ByVal Value As Object) As Boolean
        Try
            Dim ParentKey As Microsoft.Win32.RegistryKey
            Select Case ParentKeyHive
                Case Microsoft.Win32.RegistryHive.ClassesRoot : ParentKey = Microsoft.Win32.Registry.ClassesRoot
                Case Microsoft.Win32.RegistryHive.CurrentConfig : ParentKey = Microsoft.Win32.Registry.CurrentConfig
                Case Microsoft.Win32.RegistryHive.CurrentUser : ParentKey = Microsoft.Win32.Registry.CurrentUser
                Case Microsoft.Win32.RegistryHive.DynData : ParentKey = Microsoft.Win32.Registry.DynData
                Case Microsoft.Win32.RegistryHive.LocalMachine : ParentKey = Microsoft.Win32.Registry.LocalMachine
                Case Microsoft.Win32.RegistryHive.PerformanceData : ParentKey = Microsoft.Win32.Registry.PerformanceData
                Case Microsoft.Win32.RegistryHive.Users : ParentKey = Microsoft.Win32.Registry.Users
            End Select
            Dim sk1 As Microsoft.Win32.RegistryKey = ParentKey.OpenSubKey(SubKeyName, True)

            'Failed to open sub key. Create it.
            If sk1 Is Nothing Then
                sk1 = ParentKey.CreateSubKey(SubKeyName)
            End If

            sk1.SetValue(ValueName, Value)
            sk1.Close()
            Return True

        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Returns the value as a String. It stays Nothing when the key is absent, and in VB that
    ''' compares equal to "". So a missing key and an empty value both set ErrInfo to the "No value
    ''' found" text, unless an exception message was already stored there. Callers that pass a
    ''' literal "" for ErrInfo never see the message.
    ''' </summary>
    Public Function ReadRegValue(ByVal Hive As Microsoft.Win32.RegistryHive, ByVal Key As String, ByVal ValueName As String, Optional ByRef ErrInfo As String = "") As String
        Dim hivekey As RegistryKey
        Select Case Hive
            Case Microsoft.Win32.RegistryHive.ClassesRoot : hivekey = Registry.ClassesRoot
            Case Microsoft.Win32.RegistryHive.CurrentConfig : hivekey = Registry.CurrentConfig
            Case Microsoft.Win32.RegistryHive.CurrentUser : hivekey = Registry.CurrentUser
            Case Microsoft.Win32.RegistryHive.DynData : hivekey = Registry.DynData
            Case Microsoft.Win32.RegistryHive.LocalMachine : hivekey = Registry.LocalMachine
            Case Microsoft.Win32.RegistryHive.PerformanceData : hivekey = Registry.PerformanceData
            Case Microsoft.Win32.RegistryHive.Users : hivekey = Registry.Users
        End Select
        Dim sk As RegistryKey
        Try
            sk = hivekey.OpenSubKey(Key)
            If sk IsNot Nothing Then
                ReadRegValue = sk.GetValue(ValueName)
                sk.Close()
            End If
        Catch ex As Exception
            ErrInfo = ex.Message
        Finally
            If ErrInfo = "" And ReadRegValue = "" Then ErrInfo = "No value found for requested registry key"
        End Try
    End Function

    ''' <summary>
    ''' The inner write runs only when a stored license exists and differs from the text box. The
    ''' write further down runs on every text change anyway, so each keystroke updates the License
    ''' value under LocalMachine.
    ''' </summary>
    Private Sub txtLicense_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLicense.TextChanged
        If Me.ReadRegValue(RegistryHive.LocalMachine, "SOFTWARE\BrireTor\WindowsAnalyzer", "License", "") <> "" Then
            If Me.ReadRegValue(RegistryHive.LocalMachine, "SOFTWARE\BrireTor\WindowsAnalyzer", "License", "") <> "" And Me.ReadRegValue(RegistryHive.LocalMachine, "SOFTWARE\BrireTor\WindowsAnalyzer", "License", "") <> txtLicense.Text Then
                Dim blah = WriteToRegistry(RegistryHive.LocalMachine, "SOFTWARE\BrireTor\WindowsAnalyzer\", "License", txtLicense.Text)
                If (blah = True) Then
                Else
                End If

            End If
        End If

        Dim bullshit = WriteToRegistry(RegistryHive.LocalMachine, "SOFTWARE\BrireTor\WindowsAnalyzer\", "License", txtLicense.Text)
        If (bullshit = True) Then
        End If

    End Sub

    ''' <summary>
    ''' Treats the page as failed when the title matches the error page or the body mentions "cannot
    ''' display the webpage". With an expired license it shows the expiry handling and stops.
    ''' Otherwise it replaces the page with offline instructions. That replacement raises this event
    ''' again, but its text does not contain the error phrase, so the branch is not re-entered.
    ''' </summary>
    Private Sub WebBrowser2_DocumentCompleted(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser2.DocumentCompleted
        SplashScreen1.Timer1.Interval = 5

        Me.Enabled = True

        If Trim(WebBrowser2.DocumentTitle.ToString) = "Internet Explorer cannot display the webpage" Or InStr(LCase(WebBrowser2.DocumentText), "cannot display the webpage") > 0 Then
            If LicenseExpired = True Then
                expiredLicense()
                Exit Sub
            End If
            WebBrowser2.DocumentText = "<html><head><title>Windows Analyzer Instructions</title></head><body bgcolor=""#FDC0AC""><B>You do not appear to be connected to the Internet.  As such, help features, graphics, and Window patch checking are not available.<BR><BR>If you would like to use these features, please check your network connection and restart this program.</b><HR height=1>Please select the computer type and a dump file generated by the configuration dump script.<BR><BR>To download the latest configuration dump script, please go to <a href=""http://www.analyzer-help.example/wincheckdl/downloadbat.asp?appDL=true&time=" & Now() & """ target=""_blank"">www.analyzer-help.example/wincheckdl/downloadbat.asp</a>.</b><BR><BR>You can find the full instructions at <a href=""http://www.analyzer-help.example"" target=""_blank"">www.analyzer-help.example</a>.</body></html>"

            ' For example, a count of 55555555 becomes 4 and the label reads "Browse && Analyze 4
            ' dumps in folder". Reloading txtLicense from the registry raises its TextChanged
            ' handler when the text changes, and that handler writes the License value back.
            If remaining > 55555550 And remaining <= 55555555 Then
                remaining = 4
                txtLicense.Text = Me.ReadRegValue(RegistryHive.LocalMachine, "SOFTWARE\BrireTor\WindowsAnalyzer", "License", "")
                cmdFolderAnalyze.Text = "Browse && Analyze " & remaining & " dumps in folder"
            End If


        End If

    End Sub

End Class
