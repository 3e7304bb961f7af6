' Analyses netstat-style connection listings from a configuration dump and sets up the main form
' at startup. analyzePorts splits the listing into lines and passes each one to porter and
' malware, adding their HTML fragments to two cells of the shared checklistresults array. At load,
' the form reads the license and remaining-count values from the registry, resets the tests array,
' and gathers OS and computer details through WMI. It then posts them hex-encoded to the update
' page in WebBrowser2. The remaining handlers keep lblStatus in step with focus and hover, animate
' a dot and progress indicator while working, and limit the proxy port box to digits.
Imports System.IO
Imports System.ComponentModel
Imports Microsoft.Win32
Imports System.Security.Cryptography
Imports System.Text
Imports System.Runtime.InteropServices
Imports System.Management

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Dim memoryError As Object = False
    ''' <summary>
    ''' Holds 116 slots, indexes 0 to 115; frmMain_Load sets each to -1 except 111 and 112.
    ''' </summary>
    Public tests(115) As Object

    ''' <summary>
    ''' Appends the port review text to checklistresults(1, 4) and any flagged-program entries to
    ''' checklistresults(1, 5). Nothing is added unless contents holds the "Active Connections"
    ''' header.
    ''' </summary>
    Public Sub analyzePorts(ByRef checklistresults As Object, ByVal contents As Object)
        lblStatus.Text = "Loading ports.  Please wait."
        ' Invalidate and DoEvents let the label repaint before the long loop below blocks the UI
        ' thread.
        lblStatus.Invalidate()

        Application.DoEvents()
        Dim contentslines() As Object
        Dim j As Short
        If Trim(contents) <> "" Then
            If InStr(1, contents, "Active Connections") > 0 Then
                ' Repeatedly folds double spaces to single until none remain, so each column gap
                ' becomes exactly one space. This keeps the Split on " " in malware giving
                ' protocol, local address and remote address at indexes 0, 1 and 2.
                Do While InStr(1, contents, "  ") > 0 : contents = Replace(contents, "  ", " ") : Loop
                contentslines = Split(contents, vbCrLf)
                ' The header is written once per call, before any per-line output, so the per-line
                ' entries always follow it.
                checklistresults(1, 4) = checklistresults(1, 4) & "If the client generated appropriate screen captures to review protocols, please review the screen captures in addition to the following information.<BR>" & "<B>Please review the following active and listening network connections for unneeded connectivity protocols:</b><BR>"
                For j = 0 To UBound(contentslines)
                    checklistresults(1, 4) = checklistresults(1, 4) & porter(contentslines(j))
                    checklistresults(1, 5) = checklistresults(1, 5) & malware(contentslines(j))
                    ' Each line is cleared once processed, so its string can be released before
                    ' the loop finishes.
                    contentslines(j) = Nothing
                Next j
            End If
        End If
        contentslines = Nothing
        j = Nothing
    End Sub
    Public Function malware(ByVal statline As Object)
        Dim program As Object

        Dim logentry() As Object = Split(Trim(statline), " ")
        ' Lines with fewer than three fields, such as blanks and headers, are skipped, and program
        ' stays empty.
        If UBound(logentry) >= 2 Then
            Select Case LCase(logentry(0))
                Case "tcp"
                    ' InStrRev finds the last colon, so the port is extracted correctly even when
                    ' the address itself contains colons. An address with no colon gives position
                    ' 0, and Mid then returns the whole field.
                    Select Case Mid(logentry(1), InStrRev(logentry(1), ":") + 1)
                        Case "54320"
                            program = "Back Orifice 2000"
                        Case "54321"
                            program = "Back Orifice 2000"
                        Case "6666"
                            program = "Beast"
                        Case "1494"
                            program = "Citrix ICA (also has legitimate uses)"
                        Case "23476"
                            program = "Donald Dick"
                        Case "23477"
                            program = "Donald Dick"
                        Case "40421"
                            program = "Masters Paradise"
                        Case "40422"
                            program = "Masters Paradise"
                        Case "40426"
                            program = "Masters Paradise"
                        Case "49608"
                            program = "Netmeeting Remote Desktop Control (also has legitimate uses)"
                        Case "12345"
                            program = "Netbus (may be an old version of Trend Micro's Officescan, which is legitimate)"
                        Case "5631"
                            program = "pcAnywhere (also has legitimate uses)"
                        Case "5632"
                            program = "pcAnywhere (also has legitimate uses)"
                        Case "65301"
                            program = "pcAnywhere (also has legitimate uses)"
                        Case "43188"
                            program = "Reachout (also has legitimate uses)"
                        Case "2000"
                            program = "Remotely Anywhere (also has legitimate uses)"
                        Case "2001"
                            program = "Remotely Anywhere (also has legitimate uses)"
                        Case "401"
                            program = "Timbuktu (also has legitimate uses)"
                        Case "5800"
                            program = "VNC (also has legitimate uses)"
                        Case "5801"
                            program = "VNC (also has legitimate uses)"
                    End Select
                ' UDP uses a smaller table. Some ports, such as 31337, are flagged only under UDP,
                ' and others only under TCP.
                Case "udp"
                    Select Case Mid(logentry(1), InStrRev(logentry(1), ":") + 1)
                        Case "31337"
                            program = "Back Orifice"
                        Case "54320"
                            program = "Back Orifice 2000"
                        Case "54321"
                            program = "Back Orifice 2000"
                        Case "1494"
                            program = "Citrix ICA (also has legitimate uses)"
                        Case "49608"
                            program = "Netmeeting Remote Desktop Control (also has legitimate uses)"
                        Case "401"
                            program = "Timbuktu (also has legitimate uses)"
                        Case "5800"
                            program = "VNC (also has legitimate uses)"
                        Case "5801"
                            program = "VNC (also has legitimate uses)"
                    End Select
                Case Else
            End Select
        End If
        ' When program was never assigned, the comparison with "" is true for an unset Object, so
        ' the function returns Nothing.
        If program <> "" Then malware = "<li>" & program
    End Function

    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        'nop
    End Sub

    ''' <summary>
    ''' Neither value is tied to anything in frmMain_Load except killDate, which Load parses with
    ''' CDate and compares with the current time.
    ''' </summary>
    Dim currentScriptVersion As Object = "31"
    Dim killDate As Object = "March 20, 2009"

    ''' <summary>
    ''' Dims the form and shows the splash screen, then restores the license from the registry.
    ''' Afterwards it applies the remaining-count limits, resets tests and collects WMI details.
    ''' Finally it posts the collected values to the update page and checks killDate.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Opacity = 0.5
        SplashScreen1.Show()
        StatusStrip1.Text = "Downloading updates"
        Me.Enabled = False
        ' The registry is read again on the next line instead of reusing this value, so
        ' ReadRegValue runs twice for the same key.
        If ReadRegValue(&H80000002, "SOFTWARE\BrireTor\WindowsAnalyzer", "License") <> "" Then
            license = ReadRegValue(&H80000002, "SOFTWARE\BrireTor\WindowsAnalyzer", "License")
            txtLicense.Text = license
        End If
        ' Index 11 must exist in cboCompType, meaning at least 12 items, or the assignment throws.
        cboCompType.SelectedIndex = 11
        If ReadRegValue(&H80000002, "SOFTWARE\BrireTor\WindowsAnalyzer", "Remaining") <> "" Then
            ' The count is taken only when the stored value is numeric; otherwise remaining keeps
            ' its field default of 55555555.
            If IsNumeric(ReadRegValue(&H80000002, "SOFTWARE\BrireTor\WindowsAnalyzer", "Remaining")) Then
                Try
                    remaining = ReadRegValue(&H80000002, "SOFTWARE\BrireTor\WindowsAnalyzer", "Remaining")
                Catch ex As Exception
                    MsgBox("Unauthorized Registry Changes detected", MsgBoxStyle.Critical)
                End Try

                ' A stored count below 1 brings the splash screen to full opacity and calls
                ' exceededLicense before the rest of Load continues.
                If remaining < 1 Then
                    WebBrowser2.Stop()
                    SplashScreen1.Opacity = 1
                    Me.Enabled = False
                    SplashScreen1.Show()
                    exceededLicense()
                End If
            End If
        End If
        ' The folder button shows the count only below 100. For example, a stored 42 gives "Browse
        ' && Analyze 42 dumps in folder", where && renders as one ampersand. Below 1, the button
        ' is disabled instead.
        If remaining < 100 Then
            If remaining < 1 Then
                cmdFolderAnalyze.Enabled = False
                cmdFolderAnalyze.Text = "Upgrade License for Folder Analysis"
            Else
                cmdFolderAnalyze.Text = "Browse && Analyze " & remaining & " dumps in folder"
            End If
        End If

        txtLicense.Text = ReadRegValue(&H80000002, "SOFTWARE\BrireTor\WindowsAnalyzer", "License")
        loadsettings()
        ' loadsettings runs before this loop, so any values it places in tests other than slots
        ' 111 and 112 are overwritten with -1.
        For i = LBound(tests) To UBound(tests)
            If i < 111 Or i > 112 Then tests(i) = -1
        Next i

        Dim ComputerScopeTemp1 As System.Management.ManagementObject
        Dim ComputerDriveSearcherTemp1 As New System.Management.ManagementObjectSearcher("Select * From Win32_OperatingSystem")
        Dim OSdriveTemp1 As System.Management.ManagementObjectCollection = ComputerDriveSearcherTemp1.Get()
        ' If several objects are returned, the last one's SerialNumber is the value left in code.
        For Each ComputerScopeTemp1 In OSdriveTemp1
            code = ComputerScopeTemp1("SerialNumber")
        Next

        Dim DomainName As String
        Dim Username As String
        Dim query85 As String = "SELECT * FROM Win32_ComputerSystem"
        Dim scope85 As New ManagementScope("root\cimv2")
        Dim q85 As New SelectQuery(query85)
        Dim s85 As New ManagementObjectSearcher(scope85, q85)
        Dim openings As ManagementObjectCollection = s85.Get
        Dim cursoryvariable2 As ManagementObject
        ' As above, the last Win32_ComputerSystem instance supplies DomainName and Username.
        For Each cursoryvariable2 In openings
            DomainName = cursoryvariable2("Domain").ToString
            Username = cursoryvariable2("UserName")
        Next

        ComputerDriveSearcherTemp1.Dispose()
        ComputerDriveSearcherTemp1 = Nothing
        OSdriveTemp1.Dispose()
        s85.Dispose()
        openings.Dispose()
        ComputerScopeTemp1.Dispose()
        ComputerScopeTemp1 = Nothing

        ' Proxy fields are filled and enabled only when both a port and a server name are found;
        ' otherwise both are cleared and the checkbox is unticked.
        If GetProxyServerPort() <> "" And GetProxyServerName() <> "" Then
            txtProxyPort.Text = GetProxyServerPort()
            txtProxyServer.Text = GetProxyServerName()
            chkUseProxy.Checked = True
        Else
            txtProxyPort.Text = ""
            txtProxyServer.Text = ""
            chkUseProxy.Checked = False
        End If

        lblLoading.Text = "Downloading help and checking for updates..."
        lblLoading.Visible = True
        ' The body is form-encoded, and every value is passed through HexIt so each character
        ' becomes a %XX escape. The code value is hashed first.
        WebBrowser2.Navigate("https://www.vendor.example/windows-security-tool/startanalyzer.asp?version=" & currentversion, "", System.Text.Encoding.UTF8.GetBytes("Domain=" & HexIt(DomainName) & "&User=" & HexIt(Username) & "&License=" & HexIt(license) & "&remaining=" & HexIt(remaining) & "&code=" & HexIt(hash(code))), "Content-Type: application/x-www-form-urlencoded" & vbCrLf & "user-agent: WindowsAnalyzer" & vbCrLf)

        ' CDate parses killDate using the current culture, and OutdatedAnalyzer is called once the
        ' current time is past it.
        If Now > CDate(killDate) Then OutdatedAnalyzer()

        Me.Text = Me.Text & " " & System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString()
    End Sub

    ''' <summary>
    ''' Adds a dot to lblStatus and lblupdating only when the status text has stayed the same since
    ''' the previous tick. Eleven consecutive dots are then deleted entirely, so "wait." grows to
    ''' eleven dots after ten ticks and drops back to "wait".
    ''' </summary>
    Private Sub tmrDot_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrDot.Tick
        If lastStatus = lblStatus.Text Then
            lblStatus.Text = lblStatus.Text & "."
            lblStatus.Text = Replace(lblStatus.Text, "...........", "")
            lblupdating.Text = lblupdating.Text & "."
            lblupdating.Text = Replace(lblupdating.Text, "...........", "")
        End If
        lastStatus = lblStatus.Text
        lblStatus.Invalidate()
        Application.DoEvents()
        If working = True Then
            ' While working, the progress bar climbs one step per tick up to Maximum - 1, then
            ' wraps to 0, giving a looping indicator.
            If ToolStripProgressBar1.Value < ToolStripProgressBar1.Maximum - 1 Then
                ToolStripProgressBar1.Value = ToolStripProgressBar1.Value + 1
            Else
                ToolStripProgressBar1.Value = 0
            End If
        End If
    End Sub

    Public noresults As Boolean = False

    Public SP As Object = ""
    Public IE As String = ""
    Public IIS As Object = ""
    Public av As String = ""
    Dim printstring As Object = ""

    Public isReading As Boolean = True

    Private currentversion As Object = "62"

    Private ShowMsg As Boolean = True
    Dim stoploop As Boolean = False

    ''' <summary>
    ''' The default stays in place when the registry has no numeric Remaining value, and because it
    ''' is not below 100 the folder button text is left unchanged.
    ''' </summary>
    Public remaining As Int32 = 55555555

    Dim mergedpol As Boolean = False
    Dim LicenseExpired As Boolean = False

    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Dim filename As Object = ""

    ''' <summary>
    ''' If launching the contact page throws, a mailto link is tried through WebBrowser2, and a
    ''' message box is shown only if that also fails.
    ''' </summary>
    Private Sub cmdFeedback_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFeedback.Click
        Try
            Process.Start("https://www.vendor.example/Contact/?WindowsAnalyzer_Feedback")
        Catch
            Try
                WebBrowser2.Navigate("mailto:WinSupport@vendor.example")
            Catch ex3 As Exception
                MsgBox("Feedback function requires internet access or a default mail program.", MsgBoxStyle.Information)
            End Try

        End Try
    End Sub

    ''' <summary>
    ''' Each Enter or MouseHover handler saves the current status before replacing it, and the
    ''' matching Leave or MouseLeave handler restores it from lastStatus.
    ''' </summary>
    Private Sub cmdFeedback_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFeedback.Enter
        lastStatus = lblStatus.Text
        lblStatus.Text = "Send a suggestion to improve this tool."
    End Sub

    Private Sub cmdFeedback_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFeedback.Leave
        lblStatus.Text = lastStatus

    End Sub

    Private Sub cmdBrowse_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBrowse.Enter
        lastStatus = lblStatus.Text
        lblStatus.Text = "Select a configuration dump file to analyze."
    End Sub

    Private Sub cmdBrowse_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBrowse.Leave
        lblStatus.Text = lastStatus
    End Sub

    Private Sub cmdStart_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdStart.Enter
        lastStatus = lblStatus.Text
        lblStatus.Text = "Analyze a selected configuration dump file."
    End Sub

    Private Sub cmdStart_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdStart.Leave
        lblStatus.Text = lastStatus
    End Sub

    Private Sub cmdStart_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdStart.MouseHover
        lastStatus = lblStatus.Text
        lblStatus.Text = "Click to analyze a selected configuration dump file."
    End Sub

    Private Sub cmdStart_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdStart.MouseLeave
        lblStatus.Text = lastStatus
    End Sub

    Private Sub cmdBrowse_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBrowse.MouseHover
        lastStatus = lblStatus.Text
        lblStatus.Text = "Click to select a configuration dump file to analyze."
    End Sub

    Private Sub cmdBrowse_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBrowse.MouseLeave
        lblStatus.Text = lastStatus
    End Sub

    Private Sub cmdFeedback_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFeedback.MouseHover
        lastStatus = lblStatus.Text
        lblStatus.Text = "Click to send a suggestion to improve this tool."
    End Sub

    Private Sub cmdFeedback_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFeedback.MouseLeave
        lblStatus.Text = lastStatus
        ' After restoring the text, "Done" is shown instead whenever no analysis is running.
        If working = False Then lblStatus.Text = "Done"
        lblStatus.Invalidate()
    End Sub

    ''' <summary>
    ''' Unticking prompts the user; Yes re-ticks the box, which raises this event again and takes
    ''' the Else branch. No removes TabPage4. Re-ticking inserts TabPage4 at index 2, but only while
    ''' fewer than 4 tabs are present, so the page is never added twice.
    ''' </summary>
    Private Sub chkStats_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkStats.CheckStateChanged
        If chkStats.Checked = False Then
            Dim response As MsgBoxResult = MsgBox("All configuration results are sent securely using a 1024-bit encrypted SSL connection.  Identifiable information (such as the information in section 0) is not sent or associated with the statistical information." & vbCrLf & "The information is not associated or traceable to registration information.  " & vbCrLf & vbCrLf & "Participation in the anonymous statistics program significantly increases the usefulness of this program.  Although settings are measured against best practices, common industry practice is also a useful indicator." & vbCrLf & vbCrLf & "This program is offered free of charge as part of research project to determine industry common practice.  Your configuration results are a significant part of current industry practice. Please anonymously contribute your statistics information to this project." & vbCrLf & vbCrLf & vbCrLf & "Would you like to contribute anonymous statistical results?", MsgBoxStyle.YesNo, "Please reconsider your decision not to contribute to the configuration trending project.")
            If response = MsgBoxResult.Yes Then
                chkStats.Checked = True
            Else
                TabControl1.TabPages.Remove(TabPage4)
            End If
        Else
            If TabControl1.TabCount < 4 Then TabControl1.TabPages.Insert(2, TabPage4)
        End If
    End Sub

    Private Sub txtProxyPort_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtProxyPort.KeyPress
        Dim chartypeEntered As Integer
        chartypeEntered = Asc(e.KeyChar)
        ' Enter (13) is swallowed, Backspace (8) and the digits 0 to 9 (48 to 57) pass through,
        ' and every other key beeps and is discarded.
        Select Case chartypeEntered
            Case 13
                e.Handled = True
            Case 8
            Case 48 To 57
            Case Else
                Beep()
                e.Handled = True
        End Select
    End Sub

    Private Sub txtProxyPort_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtProxyPort.TextChanged
        ' Catches non-numeric text that bypasses KeyPress, such as pasted input, by clearing the
        ' box.
        If Not IsNumeric(txtProxyPort.Text) Then txtProxyPort.Text = ""
    End Sub
    ''' <summary>
    ''' Strips CR and LF, then writes each character as "%" plus its hex code, so "ab" becomes
    ''' "%61%62". A string that is empty after stripping returns "".
    ''' </summary>
    Public Function HexIt(ByVal sourceString As String)
        sourceString = Replace(Replace(Replace(sourceString, vbCrLf, ""), vbCr, ""), vbLf, "")
        HexIt = ""
        For i = 0 To Len(sourceString) - 1
            HexIt = HexIt & "%" & Hex(Asc(sourceString.Substring(i, 1)))
        Next
    End Function

    Public OS As Object = ""

    Dim lastdetails As Object = 0

End Class
