Partial Public Class frmMain
    Inherits Form

    ''' <summary>
    ''' Reads the REGISTRY part of one dump, one key at a time. regkey cuts out the text of one key,
    ''' and each check lowers that text and looks for an exact quoted line such as
    ''' "disablecad"=dword:00000001, in the form a .reg export writes. A match appends an HTML line
    ''' to a checklistresults cell and usually sets a tests slot to 1, 2 or 3, which analyze later
    ''' reads through yesno and posts. The pass also fills the globals OS, SP, IE, IIS, av and
    ''' filename and adds to hashString.
    ''' </summary>
    Public Sub analyzeReg(ByVal contents, ByRef checklistresults)
        Dim oldInterfaceNumber As String
        Dim interfaceNumber As String
        Dim keyText As Object = ""
        Dim d As String

        lblStatus.Text = "Processing Registry: Security Policies"
        lblStatus.Invalidate()
        Application.DoEvents()

        ' Any exception in the checks below jumps to the Catch, and every line and slot written
        ' before it is kept.
        Try

            '  Logon requires Ctrl-Alt-Del keypress

            keyText = regkey("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows\CurrentVersion\policies\system", contents)
            ' Each step refreshes the label and calls DoEvents so the form stays responsive. A
            ' Stop click handled there clears working, which the working checks between keys then
            ' act on.
            lblStatus.Text = "Processing Registry: Security Policies."
            lblStatus.Invalidate()
            Application.DoEvents()

            ' regkey gives "" when the key is absent. None of its checks then run, and its slots
            ' stay at the -1 that analyze gave them.
            If keyText <> "" Then
                ' LCase on the key text combined with a lower-case pattern makes the binary
                ' compare case-blind. Slot 76 is 1 when disablecad is 0 and 2 when it is 1; any
                ' other value leaves the slot as it was.
                If InStr(1, LCase(keyText), """disablecad""=dword:00000000", vbBinaryCompare) > 0 Then
                    checklistresults(2, 5) &= "<li>CTRL+ALT+DEL required to login. "
                    tests(76) = 1
                End If
                If InStr(1, LCase(keyText), """disablecad""=dword:00000001", vbBinaryCompare) > 0 Then
                    checklistresults(2, 5) &= "<li>CTRL+ALT+DEL not required to login.  Check if smart card is used, otherwise unacceptable."
                    tests(76) = 2
                End If

                '  Currently logged in user name shown at logon page

                If (tests(57) <> 1) And InStr(1, LCase(keyText), """dontdisplaylastusername""=dword:00000001", vbBinaryCompare) > 0 Then
                    ' Slot 57 can also be set later from the HKLM Winlogon key in its string form.
                    ' Here only the dword form counts, and only while the slot is not already 1.
                    checklistresults(2, 5) &= "<li>Last username used successfully is not displayed.  This significantly increases effort for brute force and social engineering attacks. :-)"
                    tests(57) = 1
                End If

                '  Warning banner shown (required by some netadmins, DOD circular) to warn would-be attckers that they aren't are not welcome

                If (tests(78) <> 1) And InStr(1, LCase(keyText), """legalnoticetext""", vbBinaryCompare) > 0 And InStr(1, LCase(keyText), """legalnoticetext""=""""", vbBinaryCompare) > 0 Then
                    ' This test needs both the name and an empty quoted value,
                    ' "legalnoticetext"="". It sets slot 78 to 2 unless a notice was already
                    ' found.
                    checklistresults(2, 5) &= "<li>Legal notice not used as policy. :-("
                    tests(78) = 2
                End If
                ' A present, non-empty notice sets slot 78 to 1 with no guard. The two later
                ' notice checks then skip their own lines because of it.
                If (InStr(1, LCase(keyText), """legalnoticetext""", vbBinaryCompare) > 0) And (InStr(1, LCase(keyText), """legalnoticetext""=""""", vbBinaryCompare) < 1) Then
                    checklistresults(2, 5) &= "<li>Legal notice used as policy. :-)"
                    tests(78) = 1
                    If InStr(keyText, """", vbBinaryCompare) > 0 Then
                        ' The Replace chain first protects each "=" pair with a placeholder. It
                        ' then turns line breaks into spaces, turns the remaining quotes into line
                        ' breaks and restores the pairs, so notice text that ran over several
                        ' lines ends up on one line for RegValue. A closing quote is added after
                        ' the value.
                        checklistresults(2, 5) &= "<li>Legal notice: " & RegValue("legalnoticetext", Replace(Replace(Replace(Replace(Trim(keyText), """=""", "~!s!~", 1, -1, vbBinaryCompare), vbNewLine, " ", 1, -1, vbBinaryCompare), """", vbNewLine, 1, -1, vbBinaryCompare), "~!s!~", """=""", 1, -1, vbBinaryCompare)) & """"
                    Else
                        checklistresults(2, 5) &= "<li>Legal notice: " & RegValue("legalnoticetext", keyText)
                    End If
                End If

                '  Shutdown button on Windows Logon page removed

                If InStr(1, LCase(keyText), """shutdownwithoutlogon""=dword:00000001", vbBinaryCompare) > 0 Or InStr(1, LCase(keyText), """shutdownwithoutlogon""=""1""", vbBinaryCompare) > 0 Then
                    ' shutdownwithoutlogon is accepted in both dword and string form. Slot 79 is 2
                    ' for 1 and 1 for 0.
                    checklistresults(2, 5) &= "<li>Server can be shut down by unauthenticated users (by policy). :-("
                    tests(79) = 2
                End If
                If InStr(1, LCase(keyText), """shutdownwithoutlogon""=dword:00000000", vbBinaryCompare) > 0 Or InStr(1, LCase(keyText), """shutdownwithoutlogon""=""0""", vbBinaryCompare) > 0 Then
                    checklistresults(2, 5) &= "<li>Server can not be shut down by unauthenticated users (by policy). :-)"
                    tests(79) = 1
                End If
            End If

            ' The same check recurs between keys. Returning here leaves the lines and slots found
            ' so far, and analyze stops at its own working check before writing any row.
            If working = False Then Exit Sub

            ' End logon policies

            keyText = regkey("HKEY_CURRENT_USER\Software\Microsoft\Windows NT\CurrentVersion\Winlogon", contents)
            ' The HKCU Winlogon key is the only one read from the user hive. It is consulted for
            ' how autoexec.bat is handled at logon.
            lblStatus.Text = "Processing Registry: Autoexec.bat."
            lblStatus.Invalidate()
            Application.DoEvents()

            '  autoexec.bat shouldn't be parsed
            If keyText <> "" Then
                ' The string value parseautoexec "1" sets slot 80 to 2 and "0" sets it to 1, with
                ' the line in cell (3,4). The link is built inline with exactly the markup that
                ' details("autoexecparse", 5) returns.
                If InStr(1, LCase(keyText), """parseautoexec""=""1""", vbBinaryCompare) > 0 Then
                    checklistresults(3, 4) &= "<li>autoexec.bat is parsed at logon" & "<a href=""javascript:toggle('autoexecparse','" & showDetails(5) & "');"">details</a>  <div id=""autoexecparse"" style=""display:none""></div><noscript><BR>" & showDetails(5) & "</noscript>"
                    tests(80) = 2
                Else
                    If InStr(1, LCase(keyText), """parseautoexec""=""0""", vbBinaryCompare) > 0 Then
                        checklistresults(3, 4) &= "<li>autoexec.bat is not parsed at logon" & "<a href=""javascript:toggle('autoexecparse','" & showDetails(5) & "');"">details</a>  <div id=""autoexecparse"" style=""display:none""></div><noscript><BR>" & showDetails(5) & "</noscript>"
                        tests(80) = 1
                    End If
                End If

            End If

            If working = False Then Exit Sub

            '  Last username displayed

            keyText = regkey("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows NT\CurrentVersion\Winlogon", contents)
            lblStatus.Text = "Processing Registry: Display last username logged in."
            lblStatus.Invalidate()
            Application.DoEvents()
            If keyText <> "" Then
                ' This key holds dontdisplaylastusername as a string. "1" sets slot 57 to 1, which
                ' the summary shows through yesno(57).
                If InStr(1, LCase(keyText), """dontdisplaylastusername""=""1""", vbBinaryCompare) > 0 Then
                    checklistresults(2, 5) &= "<li>Last username that successfully logged on not displayed :-)"
                    tests(57) = 1
                End If
                ' The notice is reached here only when the policies key gave none. A notice found
                ' here sets slot 78 to 1 and is quoted without the Replace chain.
                If (tests(78) <> 1) And InStr(1, LCase(keyText), """legalnoticetext""", vbBinaryCompare) > 0 And InStr(1, LCase(keyText), """legalnoticetext""=""""", vbBinaryCompare) < 1 Then
                    checklistresults(2, 5) &= "<li>Legal notice used as policy. :-)"
                    tests(78) = 1
                    checklistresults(2, 5) &= "<li>Legal notice: " & RegValue("legalnoticetext", keyText)
                End If

            End If

            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ' NAI VirusScan
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            keyText = regkey("HKEY_LOCAL_MACHINE\SOFTWARE\Network Associates\ePolicy Orchestrator\Application Plugins\VIRUSCAN8000", contents)

            ' For the first antivirus key, the pattern version is appended to av and the lines go
            ' to cell (4,4). A date is added to av only while av holds no "/", so the first date
            ' containing a slash stops any later one from being added.
            lblStatus.Text = "Processing Registry: Network Associates Antivirus."
            lblStatus.Invalidate()
            Application.DoEvents()

            If keyText <> "" Then
                If (InStr(1, LCase(keyText), """datversion""", vbBinaryCompare) > 0) And (InStr(1, LCase(keyText), """datversion""=""""", vbBinaryCompare) < 1) Then
                    checklistresults(4, 4) &= "<li>McAfee/Network Associates Antivirus Pattern Version: " & RegValue("datversion", keyText)
                    av &= " " & RegValue("datversion", keyText)
                End If
                If (InStr(1, LCase(keyText), """datdate""", vbBinaryCompare) > 0) And (InStr(1, LCase(keyText), """datdate""=""""", vbBinaryCompare) < 1) Then
                    checklistresults(4, 4) &= "<li>McAfee/Network Associates Antivirus pattern version date from: " & RegValue("datdate", keyText)
                    If InStr(av, "/") < 1 Then
                        av &= " " & RegValue("datdate", keyText)
                    End If
                End If
                If (InStr(1, LCase(keyText), """datinstalldate""", vbBinaryCompare) > 0) And (InStr(1, LCase(keyText), """datinstalldate""=""""", vbBinaryCompare) < 1) Then
                    checklistresults(4, 4) &= "<li>McAfee/Network Associates Antivirus Pattern last updated: " & RegValue("datinstalldate", keyText)
                    If InStr(av, "/") < 1 Then
                        av &= " " & RegValue("datinstalldate", keyText)
                    End If
                End If
            End If

            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ' McAfee Antivirus
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

            keyText = regkey("HKEY_LOCAL_MACHINE\SOFTWARE\McAfee\AVEngine", contents)

            lblStatus.Text = "Processing Registry: McAfee Antivirus."
            lblStatus.Invalidate()
            Application.DoEvents()

            If keyText <> "" Then
                ' The second antivirus key shares cell (4,4) and av with the first. A dump with
                ' both keys therefore shows both versions in av, and the slash rule still lets at
                ' most one such date through.
                If (InStr(1, LCase(keyText), """avdatversion""", vbBinaryCompare) > 0) And (InStr(1, LCase(keyText), """avdatversion""=""""", vbBinaryCompare) < 1) Then
                    checklistresults(4, 4) &= "<li>McAfee Antivirus Pattern Version: " & RegValue("avdatversion", keyText)
                    av &= " " & RegValue("avdatversion", keyText)
                End If

                If (InStr(1, LCase(keyText), """avdatdate""", vbBinaryCompare) > 0) And (InStr(1, LCase(keyText), """avdatdate""=""""", vbBinaryCompare) < 1) Then
                    checklistresults(4, 4) &= "<li>McAfee Antivirus Pattern last updated: " & RegValue("avdatdate", keyText)
                    If InStr(av, "/") < 1 Then
                        av &= " " & RegValue("avdatdate", keyText)
                    End If
                End If
            End If

            If working = False Then Exit Sub
            keyText = regkey("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows\CurrentVersion\Winlogon", contents)

            lblStatus.Text = "Processing Registry: Logon configuration"
            lblStatus.Invalidate()
            Application.DoEvents()

            ' This Winlogon key is the third place checked for a notice. It is then checked for a
            ' default user name, the shell and shutdown without logon, each as a pair of tests
            ' that cannot both match.
            If keyText <> "" Then

                '  Warning banner shown (required by some netadmins, DOD circular) to warn would-be attckers that they aren't are not welcome

                If (tests(78) <> 1) And InStr(1, LCase(keyText), """legalnoticetext""", vbBinaryCompare) > 0 And InStr(1, LCase(keyText), """legalnoticetext""=""""", vbBinaryCompare) > 0 Then
                    ' This line and slot 78 = 2 are written only when no notice has set slot 78 to
                    ' 1 so far.
                    checklistresults(2, 5) &= "<li>Legal notice not at logon. :-("
                    tests(78) = 2
                End If
                If (InStr(1, LCase(keyText), """legalnoticetext""", vbBinaryCompare) > 0) And (InStr(1, LCase(keyText), """legalnoticetext""=""""", vbBinaryCompare) < 1) Then
                    checklistresults(2, 5) &= "<li>Legal notice used as policy. :-)"
                    tests(78) = 1
                    checklistresults(2, 5) &= "<li>Legal notice: " & RegValue("legalnoticetext", keyText)
                End If

                'MS00-021 lists accounts

                If InStr(1, LCase(keyText), """defaultusername""", vbBinaryCompare) > 0 And InStr(1, LCase(keyText), """defaultusername""=""""", vbBinaryCompare) > 0 Then
                    ' Slot 81 is 1 when defaultusername is present but empty and 2 when it holds a
                    ' name. When the value is absent the slot keeps -1.
                    checklistresults(2, 5) &= "<li>A default user is not specified. :-) (an attacker has to identify a valid username and password)"
                    tests(81) = 1
                End If
                If InStr(1, LCase(keyText), """defaultusername""", vbBinaryCompare) > 0 And InStr(1, LCase(keyText), """defaultusername""=""""", vbBinaryCompare) < 1 Then
                    checklistresults(2, 5) &= "<li>A default user is specified. :-( (an attacker only has to identify a valid password)"
                    tests(81) = 2
                End If

                ' The shell must equal explorer.exe exactly after lowering. A full path or any
                ' added entry fails the first test and sets slot 82 to 2.
                If InStr(1, LCase(keyText), """shell""", vbBinaryCompare) > 0 And InStr(1, LCase(keyText), """shell""=""explorer.exe""", vbBinaryCompare) > 0 Then
                    checklistresults(2, 5) &= "<li>Explorer.exe is the default shell. :-) (this is a common place for spyware or viruse to attack)"
                    tests(82) = 1
                End If
                If InStr(1, LCase(keyText), """shell""", vbBinaryCompare) > 0 And InStr(1, LCase(keyText), """shell""=""explorer.exe""", vbBinaryCompare) < 1 Then
                    checklistresults(2, 5) &= "<li>It appears that spyware or a virus is attacked to the explorer.exe shell. :-( "
                    tests(82) = 2
                End If

                ' Slot 83 mirrors slot 79 for this key: 2 for 1 and 1 for 0, in dword or string
                ' form.
                If InStr(1, LCase(keyText), """shutdownwithoutlogon""=dword:00000001", vbBinaryCompare) > 0 Or InStr(1, LCase(keyText), """shutdownwithoutlogon""=""1""", vbBinaryCompare) > 0 Then
                    checklistresults(2, 5) &= "<li>Server can be shut down by unauthenticated users (by logon configuration). :-("
                    tests(83) = 2
                End If
                If InStr(1, LCase(keyText), """shutdownwithoutlogon""=dword:00000000", vbBinaryCompare) > 0 Or InStr(1, LCase(keyText), """shutdownwithoutlogon""=""0""", vbBinaryCompare) > 0 Then

                    checklistresults(2, 5) &= "<li>Server can not be shut down by unauthenticated users (by logon configuration). :-)"
                    tests(83) = 1
                End If
            End If


            If working = False Then Exit Sub

            ' The same retention ladder then runs for six event logs in a fixed order, each
            ' appending only to cell (6,1) and setting no tests slot. These findings therefore
            ' reach the report but not the statistics.
            keyText = regkey("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Services\Eventlog\Application", contents)

            lblStatus.Text = "Processing Registry: Event log retention"
            lblStatus.Invalidate()
            Application.DoEvents()
            '    Read security log settings and stats, find out if ther are any security issues, for touchy clients
            If keyText <> "" Then
                ' Retention 0 reports MaxSize. ffffffff is tested before the general dword match,
                ' which would otherwise take every value, and any other dword is shown in days.
                ' Example: MaxSize 20971520 gives 20971520 / 1024 / 1024 = 20 MB, and Retention
                ' 604800 gives 604800 / 60 / 60 / 24 = 7 days.
                If InStr(1, LCase(keyText), """retention""=dword:00000000", vbBinaryCompare) > 0 Then
                    ' IsNumeric guards the division. Only a numeric RegValue result is converted,
                    ' and anything else is printed as it stands, followed by the word bytes.
                    If IsNumeric(RegValue("MaxSize", keyText)) = True Then
                        checklistresults(6, 1) &= "<li>Application log files are overwritten when they exceed a specified size of " & RegValue("MaxSize", keyText) / 1024 / 1024 & " MB. :-)"
                    Else
                        checklistresults(6, 1) &= "<li>Application log files are overwritten when they exceed a specified size of " & RegValue("MaxSize", keyText) & "bytes. :-)"
                    End If
                Else
                    If InStr(1, LCase(keyText), """retention""=dword:ffffffff", vbBinaryCompare) > 0 Then
                        checklistresults(6, 1) &= "<li>Application log files are not overwritten or automatically purged. :-("
                    Else
                        If InStr(1, LCase(keyText), """retention""=dword:", vbBinaryCompare) > 0 Then
                            If IsNumeric(RegValue("Retention", keyText)) = True Then
                                checklistresults(6, 1) &= "<li>Application log files are overwritten when they exceed a specified time of " & RegValue("Retention", keyText) / 60 / 60 / 24 & " days. :-)"
                            Else
                                checklistresults(6, 1) &= "<li>Application log files are overwritten when they exceed a specified time of " & RegValue("Retention", keyText) & "seconds. :-)"
                            End If
                        End If
                    End If
                End If
            End If



            If working = False Then Exit Sub

            ' The Directory Service log goes through the same three cases. An absent key adds no
            ' line.
            keyText = regkey("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Services\Eventlog\Directory Service", contents)

            lblStatus.Text = "Processing Registry: Event log retention"
            lblStatus.Invalidate()
            Application.DoEvents()
            '    Read security log settings and stats, find out if ther are any security issues, for touchy clients

            If keyText <> "" Then
                If InStr(1, LCase(keyText), """retention""=dword:00000000", vbBinaryCompare) > 0 Then
                    If IsNumeric(RegValue("MaxSize", keyText)) = True Then
                        checklistresults(6, 1) &= "<li>Directory Service log files are overwritten when they exceed a specified size of " & RegValue("MaxSize", keyText) / 1024 / 1024 & " MB. :-)"
                    Else
                        checklistresults(6, 1) &= "<li>Directory Service log files are overwritten when they exceed a specified size of " & RegValue("MaxSize", keyText) & "bytes. :-)"
                    End If
                Else
                    If InStr(1, LCase(keyText), """retention""=dword:ffffffff", vbBinaryCompare) > 0 Then
                        checklistresults(6, 1) &= "<li>Directory Service log files are not overwritten or automatically purged. :-("
                    Else
                        If InStr(1, LCase(keyText), """retention""=dword:", vbBinaryCompare) > 0 Then
                            If IsNumeric(RegValue("Retention", keyText)) = True Then
                                checklistresults(6, 1) &= "<li>Directory Service log files are overwritten when they exceed a specified time of " & RegValue("Retention", keyText) / 60 / 60 / 24 & " days. :-)"
                            Else
                                checklistresults(6, 1) &= "<li>Directory Service log files are overwritten when they exceed a specified time of " & RegValue("Retention", keyText) & "seconds. :-)"
                            End If
                        End If
                    End If
                End If
            End If

            If working = False Then Exit Sub

            ' The DNS Server log goes through the same three cases, in the same order.
            keyText = regkey("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Services\Eventlog\DNS Server", contents)

            lblStatus.Text = "Processing Registry: Event log retention"
            lblStatus.Invalidate()
            Application.DoEvents()
            '    Read security log settings and stats, find out if ther are any security issues, for touchy clients

            If keyText <> "" Then
                If InStr(1, LCase(keyText), """retention""=dword:00000000", vbBinaryCompare) > 0 Then
                    If IsNumeric(RegValue("MaxSize", keyText)) = True Then
                        checklistresults(6, 1) &= "<li>DNS Server log files are overwritten when they exceed a specified size of " & RegValue("MaxSize", keyText) / 1024 / 1024 & " MB. :-)"
                    Else
                        checklistresults(6, 1) &= "<li>DNS Server log files are overwritten when they exceed a specified size of " & RegValue("MaxSize", keyText) & "bytes. :-)"
                    End If
                Else
                    If InStr(1, LCase(keyText), """retention""=dword:ffffffff", vbBinaryCompare) > 0 Then
                        checklistresults(6, 1) &= "<li>DNS Server log files are not overwritten or automatically purged. :-("
                    Else
                        If InStr(1, LCase(keyText), """retention""=dword:", vbBinaryCompare) > 0 Then
                            If IsNumeric(RegValue("Retention", keyText)) = True Then
                                checklistresults(6, 1) &= "<li>DNS Server log files are overwritten when they exceed a specified time of " & RegValue("Retention", keyText) / 60 / 60 / 24 & " days. :-)"
                            Else
                                checklistresults(6, 1) &= "<li>DNS Server log files are overwritten when they exceed a specified time of " & RegValue("Retention", keyText) & "seconds. :-)"
                            End If
                        End If
                    End If
                End If
            End If

            If working = False Then Exit Sub

            ' The File Replication Service log goes through the same three cases.
            keyText = regkey("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Services\Eventlog\File Replication Service", contents)

            lblStatus.Text = "Processing Registry: Event log retention"
            lblStatus.Invalidate()
            Application.DoEvents()
            '    Read security log settings and stats, find out if ther are any security issues, for touchy clients

            If keyText <> "" Then
                If InStr(1, LCase(keyText), """retention""=dword:00000000", vbBinaryCompare) > 0 Then
                    If IsNumeric(RegValue("MaxSize", keyText)) = True Then
                        checklistresults(6, 1) &= "<li>File Replication Service log files are overwritten when they exceed a specified size of " & RegValue("MaxSize", keyText) / 1024 / 1024 & " MB. :-)"
                    Else
                        checklistresults(6, 1) &= "<li>File Replication Service log files are overwritten when they exceed a specified size of " & RegValue("MaxSize", keyText) & "bytes. :-)"
                    End If
                Else
                    If InStr(1, LCase(keyText), """retention""=dword:ffffffff", vbBinaryCompare) > 0 Then
                        checklistresults(6, 1) &= "<li>File Replication Service log files are not overwritten or automatically purged. :-("
                    Else
                        If InStr(1, LCase(keyText), """retention""=dword:", vbBinaryCompare) > 0 Then
                            If IsNumeric(RegValue("Retention", keyText)) = True Then
                                checklistresults(6, 1) &= "<li>File Replication Service log files are overwritten when they exceed a specified time of " & RegValue("Retention", keyText) / 60 / 60 / 24 & " days. :-)"
                            Else
                                checklistresults(6, 1) &= "<li>File Replication Service log files are overwritten when they exceed a specified time of " & RegValue("Retention", keyText) & "seconds. :-)"
                            End If
                        End If
                    End If
                End If
            End If

            If working = False Then Exit Sub

            ' The Security log goes through the same three cases. Its line follows the earlier
            ' logs' lines in cell (6,1).
            keyText = regkey("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Services\Eventlog\Security", contents)

            lblStatus.Text = "Processing Registry: Event log retention"
            lblStatus.Invalidate()
            Application.DoEvents()
            '    Read security log settings and stats, find out if ther are any security issues, for touchy clients

            If keyText <> "" Then
                If InStr(1, LCase(keyText), """retention""=dword:00000000", vbBinaryCompare) > 0 Then
                    If IsNumeric(RegValue("MaxSize", keyText)) = True Then
                        checklistresults(6, 1) &= "<li>Security log files are overwritten when they exceed a specified size of " & RegValue("MaxSize", keyText) / 1024 / 1024 & " MB. :-)"
                    Else
                        checklistresults(6, 1) &= "<li>Security log files are overwritten when they exceed a specified size of " & RegValue("MaxSize", keyText) & "bytes. :-)"
                    End If
                Else
                    If InStr(1, LCase(keyText), """retention""=dword:ffffffff", vbBinaryCompare) > 0 Then
                        checklistresults(6, 1) &= "<li>Security log files are not overwritten or automatically purged. :-("
                    Else
                        If InStr(1, LCase(keyText), """retention""=dword:", vbBinaryCompare) > 0 Then
                            If IsNumeric(RegValue("Retention", keyText)) = True Then
                                checklistresults(6, 1) &= "<li>Security log files are overwritten when they exceed a specified time of " & RegValue("Retention", keyText) / 60 / 60 / 24 & " days. :-)"
                            Else
                                checklistresults(6, 1) &= "<li>Security log files are overwritten when they exceed a specified time of " & RegValue("Retention", keyText) & "seconds. :-)"
                            End If
                        End If
                    End If
                End If
            End If

            If working = False Then Exit Sub

            ' The System log is the last of the six. After it the pass moves from event logs to
            ' system information.
            keyText = regkey("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Services\Eventlog\System", contents)

            lblStatus.Text = "Processing Registry: Event log retention"
            lblStatus.Invalidate()
            Application.DoEvents()
            '    Read security log settings and stats, find out if ther are any security issues, for touchy clients

            If keyText <> "" Then
                If InStr(1, LCase(keyText), """retention""=dword:00000000", vbBinaryCompare) > 0 Then
                    If IsNumeric(RegValue("MaxSize", keyText)) = True Then
                        checklistresults(6, 1) &= "<li>System log files are overwritten when they exceed a specified size of " & RegValue("MaxSize", keyText) / 1024 / 1024 & " MB. :-)"
                    Else
                        checklistresults(6, 1) &= "<li>System log files are overwritten when they exceed a specified size of " & RegValue("MaxSize", keyText) & "bytes. :-)"
                    End If
                Else
                    If InStr(1, LCase(keyText), """retention""=dword:ffffffff", vbBinaryCompare) > 0 Then
                        checklistresults(6, 1) &= "<li>System log files are not overwritten or automatically purged. :-("
                    Else
                        If InStr(1, LCase(keyText), """retention""=dword:", vbBinaryCompare) > 0 Then
                            If IsNumeric(RegValue("Retention", keyText)) = True Then
                                checklistresults(6, 1) &= "<li>System log files are overwritten when they exceed a specified time of " & RegValue("Retention", keyText) / 60 / 60 / 24 & " days. :-)"
                            Else
                                checklistresults(6, 1) &= "<li>System log files are overwritten when they exceed a specified time of " & RegValue("Retention", keyText) & "seconds. :-)"
                            End If
                        End If
                    End If
                End If
            End If

            If working = False Then Exit Sub

            ' System (MS/OEM) manufacturer and model

            lblStatus.Text = "Processing Registry: Manufacturer Information"
            lblStatus.Invalidate()
            Application.DoEvents()


            ' Manufacturer and model are trimmed but keep any quotes RegValue returns. Both are
            ' skipped when the OemInfo key is absent.
            keyText = regkey("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows\CurrentVersion\WindowsUpdate\OemInfo", contents)
            lblStatus.Text = "Processing Registry: Manufacturer Information."
            lblStatus.Invalidate()
            Application.DoEvents()

            If keyText <> "" Then
                checklistresults(0, 3) &= "<li>Manufacturer: " & Trim(RegValue("wbemOem", keyText))
                checklistresults(0, 3) &= "<li>Model: " & Trim(RegValue("wbemProduct", keyText))
            End If
            ' Windows version
            keyText = regkey("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows NT\CurrentVersion", contents)


            lblStatus.Text = "Processing Registry: Windows Version."
            lblStatus.Invalidate()
            Application.DoEvents()

            If keyText <> "" Then

                ' Quotes are stripped from CSDVersion, and an empty value becomes "Gold (no SP)".
                ' OS is set only while it is empty, and analyze clears it before each dump, so
                ' here it comes from ProductName. Cell (0,2) is overwritten rather than appended
                ' to.
                SP = Replace(Trim(RegValue("CSDVersion", keyText)), """", "")
                If Trim(SP) = "" Then SP = "Gold (no SP)"
                If OS = "" Then OS = Replace(Trim(RegValue("ProductName", keyText)), """", "")
                checklistresults(0, 2) = "<B>Operating System</b><BR>" & OS & "<BR>" & SP
            End If

            If working = False Then Exit Sub

            ' The InetMgr parameters key is what the summary's IIS column is read from.
            keyText = regkey("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\InetMgr\Parameters", contents)


            lblStatus.Text = "Processing Registry: IIS Version."
            lblStatus.Invalidate()
            Application.DoEvents()

            ' vs.net IIS version number
            ' Wont change; read once

            If keyText <> "" Then
                ' Example: MajorVersion dword:00000006 gives "00000006" once "dword:" and the
                ' quotes are removed. A missing key gives "0" instead of an empty cell.
                IIS = Trim(RegValue("MajorVersion", keyText))
                IIS = Replace(LCase(IIS), "dword:", "")
                IIS = Replace(IIS, """", "")
            Else
                IIS = "0"
            End If

            keyText = regkey("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Internet Explorer\Version Vector", contents)


            lblStatus.Text = "Processing Registry: IIS Version."
            lblStatus.Invalidate()
            Application.DoEvents()

            If keyText <> "" Then
                ' IE is read from the IE value of the Version Vector key in the same way, with "0"
                ' when the key is absent.
                IE = Trim(RegValue("IE", keyText))
                IE = Replace(LCase(IE), "dword:", "")
                IE = Replace(IE, """", "")
            Else
                IE = "0"
            End If


            If working = False Then Exit Sub

            lblStatus.Text = "Processing Registry: Auditing Information"
            lblStatus.Invalidate()
            Application.DoEvents()

            ' The Lsa key feeds several slots, from 84 to 89, and the lines for cells (2,5) and
            ' (1,1).
            keyText = regkey("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Control\Lsa", contents)

            lblStatus.Text = "Processing Registry: Auditing Information."
            lblStatus.Invalidate()
            Application.DoEvents()

            If keyText <> "" Then

                ' auditbaseobjects 0 sets slot 84 to 1 and adds a line. Any other value adds
                ' nothing.
                If InStr(1, LCase(keyText), """auditbaseobjects""=dword:00000000", vbBinaryCompare) > 0 Then
                    checklistresults(2, 5) &= "<li>Audit access of global system objects is disabled"
                    tests(84) = 1
                End If

                ' fullprivilegeauditing is tested in its hex form for slot 85 and in its dword
                ' form for slot 86, with 1 for off and 2 for on. analyze adds the details link
                ' when either slot is set.
                If InStr(1, LCase(keyText), """fullprivilegeauditing""=hex:00", vbBinaryCompare) > 0 Then
                    checklistresults(2, 5) &= "<li>Full privilege auditing for backups and restores disabled - only issue for high security environments"
                    tests(85) = 1
                End If
                If InStr(1, LCase(keyText), """fullprivilegeauditing""=hex:01", vbBinaryCompare) > 0 Then
                    checklistresults(2, 5) &= "<li>Full privilege auditing for backups and restores enabled (make sure a mechanism is in place to purge and review logs)"
                    tests(85) = 2
                End If

                If InStr(1, LCase(keyText), """fullprivilegeauditing""=dword:00000000", vbBinaryCompare) > 0 Then
                    checklistresults(2, 5) &= "<li>Full privilege auditing for backups and restores disabled - only issue for high security environments"
                    tests(86) = 1
                End If
                If InStr(1, LCase(keyText), """fullprivilegeauditing""=dword:00000001", vbBinaryCompare) > 0 Then
                    checklistresults(2, 5) &= "<li>Full privilege auditing for backups and restores (make sure a mechanism is in place to purge and review logs)"
                    tests(86) = 2
                End If

                'As of 8/8/2007 for W95/W98/WME/WXP/W2KPAS/W2K3, should be "3" for Vista ("4")
                If InStr(1, LCase(keyText), """lmcompatibilitylevel""=dword:00000000", vbBinaryCompare) > 0 Then
                    ' Level 0 sets slot 87 to 2, and levels 1 to 5 set it to 1. A level outside
                    ' these leaves -1 and adds no line.
                    checklistresults(2, 5) &= "<li>NTLMv2 Authentication (which implements 128bit encrypted keys and provides a method to eliminate LANMAN hash, which is easy to attack since it uses only upper-case letters and limit password length to 7 characters) is not enabled (lmcompatibilitylevel=0). :-("
                    tests(87) = 2
                End If
                If InStr(1, LCase(keyText), """lmcompatibilitylevel""=dword:00000001", vbBinaryCompare) > 0 Then
                    checklistresults(2, 5) &= "<li>NTLMv2 Authentication (which implements 128bit encrypted keys and provides a method to eliminate LANMAN hash, which is easy to attack since it uses only upper-case letters and limit password length to 7 characters) is not disabled (lmcompatibilitylevel=1). :-)"
                    tests(87) = 1
                End If
                If InStr(1, LCase(keyText), """lmcompatibilitylevel""=dword:00000002", vbBinaryCompare) > 0 Then
                    checklistresults(2, 5) &= "<li>NTLMv2 Authentication (which implements 128bit encrypted keys and provides a method to eliminate LANMAN hash, which is easy to attack since it uses only upper-case letters and limit password length to 7 characters) is not disabled (lmcompatibilitylevel=2). :-)"
                    tests(87) = 1
                End If
                If InStr(1, LCase(keyText), """lmcompatibilitylevel""=dword:00000003", vbBinaryCompare) > 0 Then
                    checklistresults(2, 5) &= "<li>NTLMv2 Authentication (which implements 128bit encrypted keys and provides a method to eliminate LANMAN hash, which is easy to attack since it uses only upper-case letters and limit password length to 7 characters) is not disabled (lmcompatibilitylevel=3). :-)"
                    tests(87) = 1
                End If
                If InStr(1, LCase(keyText), """lmcompatibilitylevel""=dword:00000004", vbBinaryCompare) > 0 Then
                    checklistresults(2, 5) &= "<li>NTLMv2 Authentication (which implements 128bit encrypted keys and provides a method to eliminate LANMAN hash, which is easy to attack since it uses only upper-case letters and limit password length to 7 characters) is not disabled (lmcompatibilitylevel=4). :-)"
                    tests(87) = 1
                End If
                If InStr(1, LCase(keyText), """lmcompatibilitylevel""=dword:00000005", vbBinaryCompare) > 0 Then
                    checklistresults(2, 5) &= "<li>NTLMv2 Authentication (which implements 128bit encrypted keys and provides a method to eliminate LANMAN hash, which is easy to attack since it uses only upper-case letters and limit password length to 7 characters) is not disabled (lmcompatibilitylevel=5). :-)"
                    tests(87) = 1
                End If

                ' Slot 88 takes three values: restrictanonymous 0 gives 2, 1 gives 3 and 2 gives
                ' 1.
                If InStr(1, LCase(keyText), """restrictanonymous""=dword:00000000", vbBinaryCompare) > 0 Then
                    checklistresults(1, 1) &= "<li>Anonymous access is not restricted. This allows SAM accounts to be listed. (restrictanonymous=0)"
                    tests(88) = 2
                End If

                If InStr(1, LCase(keyText), """restrictanonymous""=dword:00000001", vbBinaryCompare) > 0 Then
                    checklistresults(1, 1) &= "<li>Anonymous access is denied to list SAM accounts and names, but not completely forbidden (restrictanonymous=1).  This should only be used when non-Windows 200x computers connect to this server (otherwise set to 2)"
                    tests(88) = 3
                End If
                If InStr(1, LCase(keyText), """restrictanonymous""=dword:00000002", vbBinaryCompare) > 0 Then
                    checklistresults(1, 1) &= "<li>Anonymous access is denied to list SAM accounts and names(restrictanonymous=2).  This setting should be used for Windows 2000-only environments :-)"
                    tests(88) = 1
                End If

                ' The first test fires when neither the string nor the dword form of nolmhash 1 is
                ' present, absence included, and sets slot 89 to 2. yesno(89) feeds the summary,
                ' and the test runs only when the Lsa key exists.
                If InStr(1, LCase(keyText), """nolmhash""=""1""", vbBinaryCompare) < 1 And InStr(1, LCase(keyText), """nolmhash""=dword:00000001", vbBinaryCompare) < 1 Then
                    checklistresults(1, 1) &= "<li>weak LanMan hashes are not disabled (nolmhash=0). :-( Unless this computer logs into NT domains, LanMan hashes should be disabled.  XP, .NET, Windows 2000, Windows 2003, and Vista all use a separate kerberos security system, which means that unless this computer needs to communicate with an NT SAM database, LanMan hashes should be disabled"
                    tests(89) = 2

                End If

                If InStr(1, LCase(keyText), """nolmhash""=dword:00000001", vbBinaryCompare) > 0 Then
                    checklistresults(1, 1) &= "<li>Weak LanMan hashes are disabled (nolmhash=1). :-) This is best practice unless this computer needs to interact with an NT domain, Windows 9x or Me computers.  XP, .NET, Windows 2000, Windows 2003, and Vista all use a separate kerberos security system, which means that unless this computer needs to communicate with an NT SAM database, LanMan hashes should be disabled"
                    tests(89) = 1
                End If

                If InStr(1, LCase(keyText), """nolmhash""=""1""", vbBinaryCompare) > 0 Then
                    checklistresults(1, 1) &= "<li>Weak LanMan hashes are disabled (nolmhash=1). :-) This is best practice unless this computer needs to interact with an NT domain, Windows 9x or Me computers.  XP, .NET, Windows 2000, Windows 2003, and Vista all use a separate kerberos security system, which means that unless this computer needs to communicate with an NT SAM database, LanMan hashes should be disabled"
                    tests(89) = 1
                End If


            End If

            If working = False Then Exit Sub

            lblStatus.Text = "Processing Registry: Windows Update"
            lblStatus.Invalidate()
            Application.DoEvents()


            ' This policies key and the Auto Update key below both write slot 90, and this key is
            ' read first.
            keyText = regkey("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows\CurrentVersion\Policies\WindowsUpdate", contents)

            If keyText <> "" Then
                ' These lines are put in front of what cell (4,1) already holds, so the setting
                ' found last is listed first. Slot 90 is 1 when nowindowsupdate is 1 and 2 when it
                ' is 0.
                If InStr(1, LCase(keyText), """nowindowsupdate""=dword:00000001", vbBinaryCompare) > 0 Then
                    checklistresults(4, 1) = "<li>Windows Update Auto Update is disabled" & checklistresults(4, 1)
                    tests(90) = 1
                End If
                If InStr(1, LCase(keyText), """nowindowsupdate""=dword:00000000", vbBinaryCompare) > 0 Then
                    checklistresults(4, 1) = "<li>Windows Update Auto Update is enabled (may indicate bad change management)" & checklistresults(4, 1)
                    tests(90) = 2
                End If
            End If

            ' Program autoupdate settings

            lblStatus.Text = "Processing Registry: Automatic Updates"
            lblStatus.Invalidate()
            Application.DoEvents()
            ' This step reads the USB storage service key and sets no tests slot.
            keyText = regkey("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Services\UsbStor", contents)
            If keyText <> "" Then
                ' UsbStor start 4 counts as disabled, and 3, 2 and 1 are reported alike. A start
                ' of 0, any other value or a missing key adds nothing, and lines go to the front
                ' of cell (2,8).
                If InStr(1, LCase(keyText), """start""=dword:00000004", vbBinaryCompare) > 0 Then
                    checklistresults(2, 8) = "<li>USB storage devices are disabled through the registry :-)" & checklistresults(2, 8)
                Else
                    If InStr(1, LCase(keyText), """start""=dword:00000003", vbBinaryCompare) > 0 Then
                        checklistresults(2, 8) = "<li>USB storage devices are not disabled through the registry (They should be disabled in high security or telecommuting settings)" & checklistresults(2, 8)
                    Else
                        If InStr(1, LCase(keyText), """start""=dword:00000002", vbBinaryCompare) > 0 Then
                            checklistresults(2, 8) = "<li>USB storage devices are not disabled through the registry (They should be disabled in high security or telecommuting settings)" & checklistresults(2, 8)
                        Else
                            If InStr(1, LCase(keyText), """start""=dword:00000001", vbBinaryCompare) > 0 Then
                                checklistresults(2, 8) = "<li>USB storage devices are not disabled through the registry (They should be disabled in high security or telecommuting settings)" & checklistresults(2, 8)
                            End If
                        End If
                    End If
                End If
            End If

            keyText = regkey("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows\CurrentVersion\WindowsUpdate\Auto Update", contents)
            If keyText <> "" Then
                ' noautoupdate writes slot 90 again, so it overrides the policies key when both
                ' are present. The summary shows invertYesNo(yesno(90)).
                If InStr(1, LCase(keyText), """noautoupdate""=dword:00000001", vbBinaryCompare) > 0 Then
                    checklistresults(4, 1) = "<li>Windows Update Auto Update is disabled" & checklistresults(4, 1)
                    tests(90) = 1
                End If
                If InStr(1, LCase(keyText), """noautoupdate""=dword:00000000", vbBinaryCompare) > 0 Then
                    checklistresults(4, 1) = "<li>Windows Update Auto Update is enabled" & checklistresults(4, 1)
                    tests(90) = 2
                End If
                ' AUOptions maps onto slot 91 as follows: 1 gives 1, 2 gives 3, 3 gives 4 and 4
                ' gives 2.
                If InStr(1, LCase(keyText), """auoptions""=dword:00000001", vbBinaryCompare) > 0 Then
                    checklistresults(4, 1) = "<li>Windows Update Auto Update is disabled.  No automatic updates." & checklistresults(4, 1)
                    tests(91) = 1
                End If
                If InStr(1, LCase(keyText), """auoptions""=dword:00000002", vbBinaryCompare) > 0 Then
                    checklistresults(4, 1) = "<li>Windows Update Auto Update notifies for download and notifies for install.  No automatic installation." & checklistresults(4, 1)
                    tests(91) = 3
                End If
                If InStr(1, LCase(keyText), """auoptions""=dword:00000003", vbBinaryCompare) > 0 Then
                    checklistresults(4, 1) = "<li>Windows Update Auto Update automatically downloads and notifies for install.  No automatic installation." & checklistresults(4, 1)
                    tests(91) = 4
                End If
                If InStr(1, LCase(keyText), """auoptions""=dword:00000004", vbBinaryCompare) > 0 Then
                    checklistresults(4, 1) = "<li>Windows Update Auto Update automatically downloads and schedules the install.  Check the related change management processes." & checklistresults(4, 1)
                    tests(91) = 2
                End If
            End If

            If working = False Then Exit Sub

            '' For Enterprise customers only, serviceability controlled by WSUS
            lblStatus.Text = "Processing Registry: Windows Update"
            lblStatus.Invalidate()
            Application.DoEvents()
            keyText = regkey("HKEY_LOCAL_MACHINE\SOFTWARE\Policies\Microsoft\Windows\WindowsUpdate", contents)
            If keyText <> "" Then

                ' The wuserver line is appended whenever the policy key exists, even when the
                ' value is empty.
                checklistresults(4, 1) &= "<li>Update Server: " & Trim(RegValue("wuserver", keyText))

            End If
            ' NT Recovery Console

            If working = False Then Exit Sub

            lblStatus.Text = "Processing Registry: Recovery Console Security"
            lblStatus.Invalidate()
            Application.DoEvents()

            keyText = regkey("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows NT\CurrentVersion\Setup\RecoveryConsole", contents)
            If keyText <> "" Then
                ' securitylevel 0 sets slot 92 to 1, and 1 sets it to 2.
                If InStr(1, LCase(keyText), """securitylevel""=dword:00000000", vbBinaryCompare) > 0 Then
                    checklistresults(2, 5) &= "<li>Automatic administrative logon is not allowed on the recovery console"
                    tests(92) = 1
                End If
                If InStr(1, LCase(keyText), """securitylevel""=dword:00000001", vbBinaryCompare) > 0 Then
                    checklistresults(2, 5) &= "<li>Automatic administrative logon is allowed on the recovery console"
                    tests(92) = 2
                End If
            End If
            lblStatus.Text = "Processing Registry: Secure Pipe Servers"
            lblStatus.Invalidate()
            Application.DoEvents()

            keyText = regkey("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Control\SecurePipeServers\winreg\AllowedPaths", contents)
            ' The Machine paths are appended to cell (2,6) whether or not the AllowedPaths key was
            ' found.
            checklistresults(2, 6) &= "<BR>Registry access through secure Pipes is limited to:<BR>" & RegValue("Machine", keyText)

            lblStatus.Text = "Processing Registry: Default and null shares"
            lblStatus.Invalidate()
            Application.DoEvents()

            keyText = regkey("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\services\lanmanserver\parameters", contents)
            ' These tests do not lower keyText, so the value names must appear in the dump with
            ' this exact capitalization. AutoShareServer and AutoShareWks both write slot 93, and
            ' the Wks tests come second, so they win when both are present.
            If InStr(1, keyText, """AutoShareServer""=dword:00000001", vbBinaryCompare) > 0 Then
                checklistresults(1, 1) &= "<li>Automatic ""administrative"" shares are not disabled :-("
                tests(93) = 2
            End If
            If InStr(1, keyText, """AutoShareServer""=dword:00000000", vbBinaryCompare) > 0 Then
                checklistresults(1, 1) &= "<li>Automatic ""administrative"" shares are disabled :-)"
                tests(93) = 1
            End If
            If InStr(1, keyText, """AutoShareWks""=dword:00000001", vbBinaryCompare) > 0 Then
                checklistresults(1, 1) &= "<li>Automatic ""administrative"" shares are not disabled :-("
                tests(93) = 2
            End If
            If InStr(1, keyText, """AutoShareWks""=dword:00000000", vbBinaryCompare) > 0 Then
                checklistresults(1, 1) &= "<li>Automatic ""administrative"" shares are disabled :-)"
                tests(93) = 1
            End If
            ' restrictnullsessaccess 0 sets slot 94 to 2, and 1, tested next, sets it to 1.
            If InStr(1, keyText, """restrictnullsessaccess""=dword:00000000", vbBinaryCompare) > 0 Then
                checklistresults(1, 1) &= "<li>Null session access for services is not restricted. Unauthenticated users (system account) can access all shared resources as services (this is not the default value). :-("

                tests(94) = 2
            End If

            If InStr(1, keyText, """restrictnullsessaccess""=dword:00000001", vbBinaryCompare) > 0 Then
                ' The pipe and share lists are built twice. The copy passed to toggle has single
                ' quotes escaped as \' so the script string stays whole, while the noscript copy
                ' turns "<" into "&lt;". Any <BR> in RegValue's output becomes a list item in
                ' both.
                checklistresults(1, 1) &= "<li>" & "<a href=""javascript:toggle('nullsessaccess','<i>" & Replace("Unauthenticated users (system account) can access only  the following server pipes: <ul><li>" & Replace(RegValue("NullSessionPipes", keyText), "<BR>", "<li>", 1, -1, vbTextCompare) & "</ul> and the following shares:<ul><li>" & Replace(RegValue("NullSessionShares", keyText), "<BR>", "<li>", 1, -1, vbTextCompare) & "</ul>", "'", "\'") & "</i>');"">Null session access for services is restricted (click to view access).</a>" &
                    ":-)" & "<div id=""nullsessaccess"" style=""display:none""></div><noscript><i>" & Replace("Unauthenticated users (system account) can access only  the following server pipes: <ul><li>" & Replace(RegValue("NullSessionPipes", keyText), "<BR>", "<li>", 1, -1, vbTextCompare) & "</ul> and the following shares:<ul><li>" & Replace(RegValue("NullSessionShares", keyText), "<BR>", "<li>", 1, -1, vbTextCompare) & "</ul>", "<", "&lt;") & "</i></noscript>"

                tests(94) = 1

            End If

            '    Global TCP/IP Filters
            ' by default disabled, manually set in registry

            If working = False Then Exit Sub

            lblStatus.Text = "Processing Registry: Global TCP/IP Filters"
            lblStatus.Invalidate()
            Application.DoEvents()

            ' The TCP/IP parameters key gives the domain, the global filter switch and
            ' SynAttackProtect, and its interfaces subkeys are walked afterwards.
            keyText = regkey("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\services\tcpip\parameters", contents)

            ' interface global info

            d = "<B>Domain</b><BR>" & Trim(Replace(RegValue("domain", keyText), """", "")) & "<BR>"
            ' The domain line goes to cell (0,1) and also into hashString, so the hash posted by
            ' analyze depends on it. filename keeps the bare domain with quotes stripped.
            checklistresults(0, 1) &= d
            hashString &= d
            d = Nothing
            filename = Trim(Replace(RegValue("domain", keyText), """", ""))

            '    Checks sent to checklistresults as tests progress

            If InStr(1, keyText, """EnableSecurityFilters""=dword:00000000", vbBinaryCompare) > 0 Then
                ' Slot 95 starts from EnableSecurityFilters: 2 for 0 and 1 for 1. The interface
                ' loop below rewrites it for each interface, so the last interface checked decides
                ' its final value.
                checklistresults(1, 2) &= "TCP/IP filtering is not enabled globally (this is okay if it is enabled on active interfaces)<BR>"

                tests(95) = 2
            End If

            If InStr(1, keyText, """EnableSecurityFilters""=dword:00000001", vbBinaryCompare) > 0 Then
                checklistresults(1, 2) &= "TCP/IP filtering is enabled globally (this good, but quite rare)<BR>"

                tests(95) = 1
            End If

            ' vbTextCompare makes these matches case-blind without LCase. A missing
            ' SynAttackProtect, or 0, gives slot 96 = 2, 1 gives 3 and 2 gives 1; any other value
            ' leaves -1 and adds no line.
            If InStr(1, keyText, """SynAttackProtect""", vbTextCompare) < 1 Then

                checklistresults(1, 2) &= "TCP/IP Syn=Attack control not enabled. :-(<BR>"

                tests(96) = 2
            Else
                If InStr(1, keyText, """SynAttackProtect""=dword:00000000", vbTextCompare) > 0 Then

                    checklistresults(1, 2) &= "TCP/IP Syn=Attack control not enabled. :-(<BR>"

                    tests(96) = 2
                Else
                    If InStr(1, keyText, """SynAttackProtect""=dword:00000001", vbTextCompare) > 0 Then

                        checklistresults(1, 2) &= "TCP/IP Syn=Attack control is enabled to provide better protection " &
                            "(If Scalable Windows andper-adapter configured TCP " &
                            "parameters, such as Initial RTT and window size, are not " &
                            "required, this protection could be improved to the highest " &
                            "level). :-)<BR>"

                        tests(96) = 3
                    Else
                        If InStr(1, keyText, """SynAttackProtect""=dword:00000002", vbTextCompare) > 0 Then

                            checklistresults(1, 2) &= "TCP/IP Syn=Attack control is enabled to provide best possible native protection. :-)<BR>"

                            tests(96) = 1
                        End If
                    End If
                End If
            End If

            '    Check settings for each adapter for firewall

            lblStatus.Text = "Processing Registry: TCP/IP Information"
            lblStatus.Invalidate()
            Application.DoEvents()

            ' iterateReg called with "" gives the first interface subkey name, and called with a
            ' name gives the one after it; "" ends the loop. The name comes without braces, which
            ' are added when the key path is built.
            interfaceNumber = iterateReg("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\services\tcpip\parameters\interfaces", "", contents)

            Do Until interfaceNumber = ""
                If working = False Then Exit Do
                keyText = regkey("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\services\tcpip\parameters\interfaces\{" & interfaceNumber & "}", contents)

                If Trim(RegValue("ipaddress", keyText)) <> "0.0.0.0" Then
                    If Trim(RegValue("nameserver", keyText)) <> "" Then checklistresults(0, 1) &= "<B>Name Servers:</b><BR>" & Replace(RegValue("nameserver", keyText), """", "") & "<BR>"
                    If Trim(RegValue("dhcpnameserver", keyText)) <> "" Then checklistresults(0, 1) &= "<B>DHCP Name Servers:</b><BR>" & Replace(RegValue("dhcpnameserver", keyText), """", "") & "<BR>"
                    If Trim(RegValue("dhcpdomain", keyText)) <> "" Then checklistresults(0, 1) &= "<B>DHCP Domain:</b><BR>" & Replace(RegValue("dhcpdomain", keyText), """", "") & "<BR>"

                    ' A "0" in both allowed-ports values is taken as no port filter. Any other
                    ' value, including a list, reports the ports and sets slot 95 to 1.
                    If RegValue("tcpallowedports", keyText) <> "0" Or RegValue("udpallowedports", keyText) <> "0" Then
                        checklistresults(1, 2) &= "The interface with IP address of " & RegValue("ipaddress", keyText)
                        checklistresults(1, 2) &= " allows only the following TCP Ports:<BR>" & RegValue("TCPAllowedPorts", keyText) & "<BR>and the following UDP Ports:<BR>" & RegValue("udpallowedports", keyText) & "<BR>"

                        tests(95) = 1
                    Else
                        checklistresults(1, 2) &= "Port filtering is not enabled on " & RegValue("ipaddress", keyText) & "<BR>"

                        tests(95) = 2
                    End If

                    lblStatus.Text = "Processing Registry: TCP/IP Filters on interfaces"
                    lblStatus.Invalidate()
                    Application.DoEvents()
                    '' Review IP firewall and output to strings

                    If RegValue("rawipallowedprotocols", keyText) <> "0" Then
                        ' Protocol filtering follows the same rule on rawipallowedprotocols.
                        ' Because it runs after the ports test, it decides slot 95 for this
                        ' interface.
                        checklistresults(1, 2) &= "The interface with IP address of " & RegValue("ipaddress", keyText)
                        checklistresults(1, 2) &= " allows only the following Protocols:<BR>" & RegValue("rawipallowedprotocols", keyText) & "<BR>"

                        tests(95) = 1
                    Else
                        checklistresults(1, 2) &= "Protocol filtering is not enabled on " & RegValue("ipaddress", keyText) & "<BR>"

                        tests(95) = 2
                    End If
                End If

                ' The current name is handed back to iterateReg to get the next interface.
                oldInterfaceNumber = interfaceNumber
                interfaceNumber = iterateReg("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\services\tcpip\parameters\interfaces", oldInterfaceNumber, contents)
                ' Unlike the Exit Do at the top of the loop, this returns from the whole registry
                ' pass.
                If working = False Then Exit Sub
            Loop

            keyText = Nothing
            interfaceNumber = Nothing
            oldInterfaceNumber = Nothing


        Catch ex As Exception
            ' Any exception ends up here, not only a memory one. The lines and slots set before it
            ' stay in place, and analyze carries on with the rest of the dump.
            keyText = Nothing
            interfaceNumber = Nothing
            oldInterfaceNumber = Nothing
            ' analyze clears memoryError before each dump, so the message appears at most once per
            ' failing dump. The flag stays set afterwards.
            If memoryError = False Then
                MsgBox("Ran out of memory while processing registry." & vbNewLine & vbNewLine & "Please make sure that you are using the latest windows configuration dump script.  " &
                "Versions 18 and higher use a compacted registry dump, which should avoid this problem." & vbNewLine & vbNewLine &
                        "I will continue to process; some results may be incomplete -- but no results will be inaccurate", vbExclamation, "Out of Memory - Check Windows Dump Version")

            End If
            memoryError = True
        End Try


    End Sub


End Class
