Imports Microsoft.Win32

'The analysis of one dump file, from its parts to the report, summary and users
Partial Public Class frmMain
    Inherits Form

    ''' <summary>
    ''' Runs one dump file from start to finish. It clears the per-dump globals and cuts the dump
    ''' into its marked parts with dumpPart. analyzeReg and analyzePorts then fill the tests slots
    ''' and the checklistresults grid, and this method adds the network, share, file system, policy,
    ''' patch and user findings. At the end it appends an HTML report section and a summary grid
    ''' row, and posts the tests slots when chkStats is checked. checklistresults is 7 report
    ''' sections by 10 items, and each cell holds HTML written out section by section.
    ''' </summary>
    Public Sub analyze()
        Dim contents As String
        Dim checklistresults(6, 9) As Object
        Dim temp As Object
        Dim line As Object

        ' Setting the label, invalidating it and calling DoEvents lets the status repaint before
        ' the blocking file read. It also lets a Stop click be handled, which clears working.
        lblStatus.Text = "Reading the dump file"
        lblStatus.Invalidate()
        Application.DoEvents()

        ' The whole dump is read into one string, and every dumpPart call below searches that
        ' string again.
        contents = My.Computer.FileSystem.ReadAllText(txtFileName.Text)

        ' Every test slot starts at -1 except 111 and 112, which keep their current values.
        For i = LBound(tests) To UBound(tests)
            If i < 111 Or i > 112 Then tests(i) = -1
        Next i
        ' These globals are filled later by analyzeReg and the permission checks. Clearing them
        ' keeps a previous dump's values out of this dump's summary row, and analyzeReg sets OS
        ' only while it is still empty.
        OS = ""
        SP = ""
        IE = ""
        IIS = ""
        av = ""
        funcPass = ""
        memoryError = False

        ' Each part is the text under its "*** NAME ***" marker. An absent part is "", so every
        ' check that reads it finds nothing and its slots stay at -1.
        Dim header As String = dumpPart(contents, "HEADER")
        Dim registry As String = dumpPart(contents, "REGISTRY")
        Dim localPol As String = dumpPart(contents, "LOCALPOLICY")
        Dim domPol As String = dumpPart(contents, "DOMAINPOLICY")

        compname = partValue(header, "Computer Name")
        domain = partValue(header, "Domain")
        scriptVersion = partValue(header, "Script Version")
        ' hashString starts as name plus domain. analyzeReg appends the TCP/IP domain line to it,
        ' and the statistics post sends only hash(hashString).
        hashString = compname & domain

        ' Older dump scripts leave out parts; say so once a session.
        If ShowMsg And Val(scriptVersion) < Val(currentScriptVersion) Then
            MsgBox("This dump was made with version " & scriptVersion & " of the configuration dump script.  Please use the latest version (" & currentScriptVersion & ") for complete results.", MsgBoxStyle.Information, "Old Configuration Dump Script")
            ShowMsg = False
        End If

        ' analyzeReg must run before the code below, because it sets OS, SP, IE, IIS, av and
        ' several tests slots between 57 and 96 that the report details and the summary row read.
        analyzeReg(registry, checklistresults)
        If chkPorts.Checked Then analyzePorts(checklistresults, dumpPart(contents, "NETSTAT"))

        ' A Stop click during the DoEvents above ends the run here: no row, no count.
        If working = False Then Exit Sub

        lblStatus.Text = "Processing network settings"
        For Each temp In New String() {"Host Name", "IP Address", "Default Gateway", "DNS Servers"}
            ' ipconfig gets the label in lower case. A "__NONE__" answer means the item was not
            ' found, and nothing is added for it.
            line = ipconfig(dumpPart(contents, "IPCONFIG"), LCase(temp))
            If line <> "__NONE__" Then checklistresults(0, 0) &= "<B>" & temp & "</b><BR>" & line
        Next

        ' net share lists one share a line between the dashes and the closing sentence.
        Dim listing As Boolean = False
        ' Order inside the loop matters. The closing sentence turns listing off before its own
        ' line could be added, and a dash line turns listing on only after it has been tested, so
        ' neither the dashes nor the closing sentence are listed as shares.
        For Each line In Split(dumpPart(contents, "SHARES"), vbCrLf)
            If InStr(1, line, "The command completed") > 0 Then listing = False
            If listing And Trim(line) <> "" Then
                checklistresults(1, 3) &= "<li>Share: " & Trim(line)
                ' Only a share line that begins with IPC$ gets the extra details link.
                If InStr(1, UCase(line), "IPC$") = 1 Then checklistresults(1, 3) &= " " & details("ipcshare", 7)
            End If
            If InStr(1, line, "-----") = 1 Then listing = True
        Next

        lblStatus.Text = "Processing file system and permissions"
        ' Upper-casing lets ": FAT" and ": NTFS" match in any case. FAT is tested first, so a part
        ' naming both reports FAT, and ": FAT" also matches FAT32.
        temp = UCase(dumpPart(contents, "FILESYSTEM"))
        If InStr(1, temp, ": FAT") > 0 Then
            checklistresults(3, 1) = "<li>The system drive uses the FAT file system. :-( " & details("fatfs", 1)
        ElseIf InStr(1, temp, ": NTFS") > 0 Then
            checklistresults(3, 1) = "<li>The system drive uses the NTFS file system. :-) " & details("ntfs", 2)
        End If

        temp = dumpPart(contents, "PERMISSIONS")
        ' checkperms adds its findings to funcPass, which was cleared for this dump, and a ":-("
        ' in that text is what these checks look for.
        checkperms("C:\boot.ini", temp)
        If InStr(funcPass, ":-(") > 0 Then funcPass &= " " & details("bootini", 3)
        ' bootPerms records how long funcPass was after the boot.ini check, so the autoexec test
        ' looks only at text added afterwards. Without the Mid, a ":-(" from boot.ini would also
        ' attach the autoexec details.
        Dim bootPerms As Integer = Len(funcPass)
        checkperms("C:\autoexec.bat", temp)
        If InStr(Mid(funcPass, bootPerms + 1), ":-(") > 0 Then funcPass &= " " & details("autoexec", 4)
        For Each line In New String() {"cmd.exe", "ftp.exe", "net.exe", "regedit.exe", "telnet.exe", "tftp.exe"}
            ' The system32 tools are checked with the third argument True, and none of them gets a
            ' details link here.
            checkperms("C:\WINDOWS\system32\" & line, temp, True)
        Next
        checklistresults(3, 2) = funcPass

        lblStatus.Text = "Processing security policies"
        ' Slots 85 and 86 are set by analyzeReg from the Lsa key, in its hex and dword forms.
        ' Either one being set adds the details link.
        If tests(85) <> -1 Or tests(86) <> -1 Then checklistresults(2, 7) = "<li>About full privilege auditing: " & details("fullpriv", 6)

        Dim rights() As String = {"SeNetworkLogonRight", "SeTcbPrivilege", "SeChangeNotifyPrivilege", "SeLockMemoryPrivilege", "SeSystemProfilePrivilege"}
        For n = 0 To 4
            ' Each granted right gets a details link whose id is the right's name. Its check
            ' number runs from 8 to 12 with the right's position in the array.
            If partValue(localPol, rights(n)) <> "" Then checklistresults(2, 9) &= "<li>" & rights(n) & " is granted to " & partValue(localPol, rights(n)) & " " & details(rights(n), n + 8)
        Next

        ' The domain policy in force wins for auditing when the dump has one.
        mergedpol = InStr(1, domPol, "[Event Audit]") > 0
        Dim audits() As String = {"AuditAccountLogon", "AuditLogonEvents", "AuditAccountManage", "AuditObjectAccess", "AuditPrivilegeUse", "AuditPolicyChange", "AuditSystemEvents", "AuditDSAccess", "AuditProcessTracking"}
        For n = 0 To 8
            ' Slots 97 to 105 take the audit values in array order, so AuditAccountLogon is slot
            ' 97 and AuditProcessTracking is slot 105. A missing or non-numeric value leaves the
            ' slot at -1 and adds no line.
            temp = partValue(IIf(mergedpol, domPol, localPol), audits(n))
            If IsNumeric(temp) Then
                tests(97 + n) = CInt(temp)
                checklistresults(2, 1) &= "<li>" & audits(n) & ": " & auditval(97 + n)
            End If
        Next

        ' Slots 106 to 109 take disabledOrRenamed's 1, 2 or -1. The Choose below maps n from 106
        ' to 109 onto index 1 to 4 for the account labels.
        tests(106) = disabledOrRenamed(localPol, "EnableGuestAccount", "NewGuestName", "Guest")
        tests(107) = disabledOrRenamed(domPol, "EnableGuestAccount", "NewGuestName", "Guest")
        tests(108) = disabledOrRenamed(localPol, "EnableAdminAccount", "NewAdministratorName", "Administrator")
        tests(109) = disabledOrRenamed(domPol, "EnableAdminAccount", "NewAdministratorName", "Administrator")
        ' Complexity comes from the domain part when it has a value, otherwise from the local one.
        ' Slot 110 becomes 1 for "1" and 2 for "0", and stays -1 for anything else.
        temp = partValue(IIf(partValue(domPol, "PasswordComplexity") <> "", domPol, localPol), "PasswordComplexity")
        If temp = "1" Then tests(110) = 1
        If temp = "0" Then tests(110) = 2
        For n = 106 To 109
            If yesno(n) <> "" Then checklistresults(5, 1) &= "<li>" & Choose(n - 105, "Local guest", "Domain guest", "Local administrator", "Domain administrator") & " account disabled or renamed: " & yesno(n)
        Next

        lblStatus.Text = "Processing patches"
        checklistresults(4, 2) = CheckUpdates(dumpPart(contents, "SYSTEMROOT"), dumpPart(contents, "HOTFIXES"))

        ' The domain's users, and the enabled ones idle 90 and 30 days before the dump was made
        lblStatus.Text = "Processing Active Directory users"
        ' Idle ages count back from the dump's own Date header when it parses, otherwise from now,
        ' so an old dump is measured as of when it was made.
        Dim dumpDate As Date = Now
        If IsDate(partValue(header, "Date")) Then dumpDate = CDate(partValue(header, "Date"))
        Dim uac As Long
        Dim lastLogon As Date
        Dim enabled, idle90, idle30 As Integer
        ' Records are separated by blank lines. A record without sAMAccountName adds no row and is
        ' not counted.
        For Each line In Split(dumpPart(contents, "USERS"), vbCrLf & vbCrLf)
            If partValue(line, "sAMAccountName", ":") <> "" Then
                ' userAccountControl is a bit set. Bit 2 decides Disabled or Enabled, both in the
                ' row and in the counts, and bits &H20 and &H10000 give the two Yes/No columns.
                uac = Val(partValue(line, "userAccountControl", ":"))
                DGVadUsers.Rows.Add(New Object() {partValue(line, "sAMAccountName", ":"), partValue(line, "name", ":"), partValue(line, "company", ":"), IIf((uac And 2) <> 0, "Disabled", "Enabled"), fixdate(partValue(line, "accountExpires", ":")), admincount(partValue(line, "adminCount", ":")), partValue(line, "logonCount", ":"), fixdate(partValue(line, "lastLogon", ":")), fixdate(partValue(line, "pwdLastSet", ":")), IIf((uac And &H20) <> 0, "Yes", "No"), IIf((uac And &H10000) <> 0, "Yes", "No"), partValue(line, "memberOf", ":"), partValue(line, "msNPAllowDialin", ":")})
                If (uac And 2) = 0 Then
                    enabled += 1
                    lastLogon = Date.MinValue
                    ' lastLogon is a file time in 100 ns ticks. A missing or zero value keeps
                    ' Date.MinValue, which lies before every cutoff, so an account that never
                    ' logged on counts as idle for both 90 and 30 days. Every account idle for 90
                    ' days is also idle for 30.
                    If Val(partValue(line, "lastLogon", ":")) > 0 Then lastLogon = Date.FromFileTime(partValue(line, "lastLogon", ":"))
                    If lastLogon < dumpDate.AddDays(-90) Then idle90 += 1
                    If lastLogon < dumpDate.AddDays(-30) Then idle30 += 1
                End If
            End If
        Next
        Dim idle90pct As Object = Nothing, idle30pct As Object = Nothing
        If enabled > 0 Then
            ' Example: 40 enabled accounts, 10 idle for 90 days and 14 idle for 30 days give 25
            ' and 35. Math.Round rounds halves to even, so 12.5 gives 12. With no enabled account
            ' both values stay Nothing and the summary cells are blank.
            idle90pct = Math.Round(idle90 / enabled * 100)
            idle30pct = Math.Round(idle30 / enabled * 100)
            checklistresults(5, 2) = "<li>" & idle90pct & "% of " & enabled & " enabled domain accounts have not logged on for 90 days, " & idle30pct & "% for 30 days."
        End If

        ' The report of this dump joins those of the run so far.
        If printstring = "" Then printstring = "<html><head><title>Windows Analyzer Report</title><script type=""text/javascript"">function toggle(id, html) { var d = document.getElementById(id); if (d.style.display == 'none') { d.innerHTML = html; d.style.display = 'block'; } else { d.style.display = 'none'; } }</script></head><body>"
        ' The toggle function in the head written for the first dump is what every details link
        ' calls, both those from details() and those built by hand in analyzeReg.
        printstring &= "<H1>" & compname & "</H1><B>Computer type:</b> " & cboCompType.Text & "<BR><B>Dump file:</b> " & txtFileName.Text & "<HR>"
        Dim sections() As String = {"Computer Information", "Network", "Security Policies", "File System and Permissions", "Patches and Antivirus", "Accounts", "Event Logs"}
        For section = 0 To 6
            printstring &= "<H2>" & section & ". " & sections(section) & "</H2><ul>"
            For item = 0 To 9
                ' Appending "" turns an unset Object cell into a string, so empty cells are
                ' skipped without an error.
                If Trim(checklistresults(section, item) & "") <> "" Then printstring &= checklistresults(section, item) & "<BR>"
            Next
            printstring &= "</ul>"
        Next
        ' The closing tags go only to the browser copy. printstring stays open so the next dump
        ' can append its own section.
        WebBrowser2.DocumentText = printstring & "</body></html>"

        ' The summary row, in the designer's column order
        Dim summary() As Object = {compname, OS, SP, IE, IIS, policyValue(localPol, "LockoutBadCount"), policyValue(localPol, "LockoutDuration"), policyValue(domPol, "LockoutBadCount"), policyValue(domPol, "LockoutDuration"), policyValue(localPol, "MinimumPasswordLength"), policyValue(domPol, "MinimumPasswordLength"), policyValue(localPol, "MaximumPasswordAge"), policyValue(domPol, "MaximumPasswordAge"), policyValue(localPol, "MinimumPasswordAge"), policyValue(domPol, "MinimumPasswordAge"), policyValue(localPol, "PasswordHistorySize"), policyValue(domPol, "PasswordHistorySize"), yesno(110), nist(localPol, 1), nist(domPol, 1), nist(localPol, 2), nist(domPol, 2), auditval(97), auditval(98), auditval(99), auditval(100), auditval(101), auditval(102), auditval(103), auditval(104), auditval(105), idle90pct, idle30pct, yesno(106), yesno(107), yesno(108), yesno(109), Trim(av), Replace(RegValue("CurrentVersion", regkey("HKEY_LOCAL_MACHINE\SOFTWARE\JavaSoft\Java Runtime Environment", registry)), """", ""), yesno(89), yesno(57), invertYesNo(yesno(90)), IIf(InStr(1, registry, "[HKEY_LOCAL_MACHINE\SOFTWARE\Shavlik Technologies", vbTextCompare) > 0, "Yes", "No")}
        ' policyValue and nist give Nothing for a missing part. invertYesNo flips slot 90's
        ' answer, and the last column is Yes when the registry part contains one particular
        ' software key, matched without regard to case.
        DataGridView1.Rows.Add(summary)
        ' highlightRows runs only after the new row is in the grid.
        highlightRows()

        If chkStats.Checked Then
            temp = ""
            For n = 0 To UBound(tests)
                ' Every tests slot, -1 included, is posted as tN with its value encoded by HexIt,
                ' so the receiver sees slot numbers rather than names.
                temp &= "&t" & n & "=" & HexIt(tests(n))
            Next
            ' The form body carries the HexIt-encoded license, the computer type and
            ' hash(hashString), not the computer name itself. Because post data is given,
            ' statsBrowser sends the request as a POST.
            statsBrowser.Navigate("https://www.vendor.example/windows-security-tool/statistics.asp?version=" & currentversion, "", System.Text.Encoding.UTF8.GetBytes("License=" & HexIt(license) & "&type=" & HexIt(cboCompType.Text) & "&code=" & HexIt(hash(hashString)) & temp), "Content-Type: application/x-www-form-urlencoded" & vbCrLf & "user-agent: WindowsAnalyzer" & vbCrLf)
        End If

        ' Each finished analysis uses up one remaining run, and the new count is written back to
        ' the machine registry hive.
        remaining = remaining - 1
        WriteToRegistry(RegistryHive.LocalMachine, "SOFTWARE\BrireTor\WindowsAnalyzer\", "Remaining", remaining)
        lblStatus.Text = "Done"
        ' Clearing working and restoring the buttons readies the form for the next dump. An early
        ' exit for a Stop click skips these lines.
        working = False
        cmdStart.Text = "Analyze 1 dump"
        cmdFolderAnalyze.Enabled = True
    End Sub

    ''' <summary>
    ''' Returns the part of the dump under the marker line "*** name ***", up to the next marker
    ''' line, with its last line break kept for the parsers. A missing part gives "".
    ''' </summary>
    Function dumpPart(ByVal contents As String, ByVal name As String) As String
        ' Prefixing vbCrLf lets a marker on the first line match, while anywhere else a marker
        ' must start a line; the prefix also makes spot equal to the marker's position in
        ' contents. Example: "*** HEADER ***", CRLF, "Domain=X", CRLF, "*** REGISTRY ***" returns
        ' "Domain=X" followed by CRLF, where the +2 keeps the break.
        Dim spot As Integer = InStr(1, vbCrLf & contents, vbCrLf & "*** " & name & " ***" & vbCrLf)
        If spot < 1 Then Return ""
        spot = spot + Len("*** " & name & " ***" & vbCrLf)
        If InStr(spot, contents, vbCrLf & "*** ") > 0 Then Return Mid(contents, spot, InStr(spot, contents, vbCrLf & "*** ") + 2 - spot)
        Return Mid(contents, spot)
    End Function

    ''' <summary>
    ''' Reads "name=value" lines (secedit's "name = value" too, or ldifde's "name: value" with ":"
    ''' as separator). Several lines of one name are joined with "; "; none gives "".
    ''' </summary>
    Function partValue(ByVal part As String, ByVal name As String, Optional ByVal separator As String = "=") As String
        Dim line As Object
        partValue = ""
        For Each line In Split(part, vbCrLf)
            If InStr(1, line, separator) > 0 Then
                ' The name is the text before the first separator, trimmed and compared without
                ' case, and the value is everything after it, trimmed. So "MinimumPasswordLength =
                ' 8" gives "8", and two "memberOf: CN=A,..." lines read with ":" give both values,
                ' each keeping its own = signs.
                If LCase(Trim(Mid(line, 1, InStr(1, line, separator) - 1))) = LCase(name) Then
                    If partValue <> "" Then partValue &= "; "
                    partValue &= Trim(Mid(line, InStr(1, line, separator) + 1))
                End If
            End If
        Next
    End Function

    ''' <summary>
    ''' A number of a policy part, or Nothing when it is missing, which highlightRows counts as 0.
    ''' </summary>
    Function policyValue(ByVal pol As String, ByVal name As String) As Object
        ' Example: "LockoutBadCount = 5" gives 5, while a missing or non-numeric value gives
        ' Nothing rather than 0.
        If IsNumeric(partValue(pol, name)) Then Return CInt(partValue(pol, name))
        Return Nothing
    End Function

    ''' <summary>
    ''' 1 when the account is disabled (Enable...Account = 0) or renamed, 2 when neither, -1 when
    ''' the policy part does not say.
    ''' </summary>
    Function disabledOrRenamed(ByVal pol As String, ByVal enableName As String, ByVal newName As String, ByVal defaultName As String) As Integer
        ' The checks run in order: a missing Enable value returns -1 before any rename is looked
        ' at, and a disabled account is 1 even when it is not renamed. Quotes are stripped before
        ' the new name is compared, so a quoted "Guest" in any case still counts as not renamed.
        If partValue(pol, enableName) = "" Then Return -1
        If partValue(pol, enableName) = "0" Then Return 1
        If partValue(pol, newName) <> "" And LCase(Replace(partValue(pol, newName), """", "")) <> LCase(defaultName) Then Return 1
        Return 2
    End Function

    ''' <summary>
    ''' NIST SP 800-63 (2006) Appendix A. A user-chosen password of the minimum length has 4 bits
    ''' for its first character, 2 for characters 2 to 8, 1.5 for 9 to 20 and 1 beyond, plus 6
    ''' when complexity is enforced. Lockout allows threshold x (maximum age / duration) guesses
    ''' in its life; level 1 takes at most 2^bits / 2^10 of them, level 2 2^bits / 2^14. A
    ''' missing part gives Nothing.
    ''' </summary>
    Function nist(ByVal pol As String, ByVal level As Integer) As Object
        If pol = "" Then Return Nothing
        Dim bits As Double = 0
        ' Example: a minimum length of 8 gives 4 + 7 x 2 = 18 bits, and enforced complexity raises
        ' that to 24.
        For n = 1 To Val(partValue(pol, "MinimumPasswordLength"))
            If n = 1 Then
                bits = bits + 4
            ElseIf n <= 8 Then
                bits = bits + 2
            ElseIf n <= 20 Then
                bits = bits + 1.5
            Else
                bits = bits + 1
            End If
        Next
        If partValue(pol, "PasswordComplexity") = "1" Then bits = bits + 6

        ' No lockout or no maximum age leaves the guesses unlimited.
        If Val(partValue(pol, "LockoutBadCount")) < 1 Or Val(partValue(pol, "MaximumPasswordAge")) < 1 Then Return "No"
        ' Maximum age is taken as days and duration as minutes. Continuing the example with
        ' threshold 5, age 42 and duration 30: 5 x 42 x 1440 / 30 = 10080 guesses. That is within
        ' 2^24 / 2^10 = 16384 for level 1 (Yes) but over 2^24 / 2^14 = 1024 for level 2 (No). A
        ' duration of 0 makes the Double division infinite, which gives No.
        If Val(partValue(pol, "LockoutBadCount")) * (Val(partValue(pol, "MaximumPasswordAge")) * 24 * 60 / Val(partValue(pol, "LockoutDuration"))) <= 2 ^ bits / 2 ^ IIf(level = 1, 10, 14) Then Return "Yes"
        Return "No"
    End Function

    ''' <summary>
    ''' The "details" link that the report's toggle script opens and closes.
    ''' </summary>
    Function details(ByVal id As String, ByVal checkNumber As Long) As String
        ' The id serves both as the toggle target and as the div's id. showDetails' text is placed
        ' twice: once as the script's string argument and once inside noscript for browsers
        ' without scripts.
        Return "<a href=""javascript:toggle('" & id & "','" & showDetails(checkNumber) & "');"">details</a>  <div id=""" & id & """ style=""display:none""></div><noscript><BR>" & showDetails(checkNumber) & "</noscript>"
    End Function

    ''' <summary>
    ''' porter hands the port with ".0" for TCP or ".1" for UDP, e.g. "135.0".
    ''' </summary>
    Function translatePort(ByVal port) As Object
        ' Example: "135.0" and "135.1" both give the endpoint mapper, while "3389.1" falls through
        ' to the unknown text, which reads as part of the report sentence.
        Select Case port
            Case "20.0", "21.0" : Return "FTP"
            Case "23.0" : Return "Telnet"
            Case "25.0" : Return "SMTP (mail)"
            Case "53.0", "53.1" : Return "DNS"
            Case "67.1", "68.1" : Return "DHCP"
            Case "69.1" : Return "TFTP"
            Case "80.0" : Return "HTTP (web server)"
            Case "88.0", "88.1" : Return "Kerberos"
            Case "110.0" : Return "POP3 (mail)"
            Case "119.0" : Return "NNTP (news)"
            Case "123.1" : Return "NTP (time)"
            Case "135.0", "135.1" : Return "Microsoft RPC endpoint mapper"
            Case "137.1" : Return "NetBIOS name service"
            Case "138.1" : Return "NetBIOS datagram service"
            Case "139.0" : Return "NetBIOS session service (file and printer sharing)"
            Case "143.0" : Return "IMAP (mail)"
            Case "161.1", "162.1" : Return "SNMP"
            Case "389.0", "389.1" : Return "LDAP"
            Case "443.0" : Return "HTTPS (secure web server)"
            Case "445.0", "445.1" : Return "SMB (Microsoft directory services)"
            Case "464.0", "464.1" : Return "Kerberos password change"
            Case "500.1", "4500.1" : Return "IPsec key exchange"
            Case "593.0" : Return "RPC over HTTP"
            Case "636.0" : Return "LDAP over SSL"
            Case "1433.0" : Return "Microsoft SQL Server"
            Case "1434.1" : Return "Microsoft SQL Server browser"
            Case "1723.0" : Return "PPTP (VPN)"
            Case "1900.1" : Return "SSDP (Universal Plug and Play)"
            Case "3268.0", "3269.0" : Return "Active Directory global catalog"
            Case "3389.0" : Return "Remote Desktop"
            Case Else : Return "an unknown service"
        End Select
    End Function

    ''' <summary>
    ''' Writes the six policy requirements to the file that loadsettings reads. loadsettings only
    ''' takes a name found after the first character, so a heading line comes first.
    ''' </summary>
    Sub savesettings()
        If isReading Then Exit Sub
        ' The file sits in the per-user application data folder and is replaced whole on each
        ' save, since append is False.
        My.Computer.FileSystem.WriteAllText(Application.LocalUserAppDataPath & "\WinAnalyzer.ini", "[Security Policy Requirements]" & vbCrLf & "Lockout Duration=" & polDuration.Value & "." & vbCrLf & "Lockout Threshold=" & polThreshold.Value & "." & vbCrLf & "Password History=" & polHist.Value & "." & vbCrLf & "Max Password Age=" & polMaxAge.Value & "." & vbCrLf & "Min Password Age=" & polMinAge.Value & "." & vbCrLf & "Min Password Length=" & polMinLen.Value & "." & vbCrLf, False)
    End Sub

End Class
