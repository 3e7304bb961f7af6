Imports Microsoft.Win32

'The start, and the analysis of one dump through cmdStart
Public Class AnalyzeTests

    ''' <summary>A form shown through its own Load, with Remaining stored in the registry first.</summary>
    Private Function Started(ByVal remaining As Integer) As Windows_Analyzer.frmMain
        ' Remaining is written before Show so the start that Show runs already sees it. Dialogs
        ' closes any message box that start raises, and DoEvents lets pending messages run while
        ' its ticker is alive.
        Dim form As New Windows_Analyzer.frmMain()
        form.WriteToRegistry(RegistryHive.LocalMachine, "SOFTWARE\BrireTor\WindowsAnalyzer", "Remaining", remaining)
        Using New Dialogs()
            form.Show()
            Application.DoEvents()
        End Using
        Return form
    End Function

    <Fact>
    Public Sub StartEndsOnTheUpdateScreenOnceTheKillDateHasPassed()
        Dim form = Started(50)
        ' The 50 stored in Remaining shows up in the folder button's text, so the count is read
        ' even when the start ends on the update screen.
        Assert.Equal("Program Requires Update", form.TabControl1.TabPages(0).Text)
        Assert.Equal("Program Requires Update", form.lblStatus.Text)
        Assert.Equal("Browse && Analyze 50 dumps in folder", form.cmdFolderAnalyze.Text)
        Assert.False(form.cmdStart.Visible)
        form.Close()
    End Sub

    <Fact>
    Public Sub StartWithTheLicensedAnalysesUsedUpEndsOnTheLockedScreen()
        Dim form = Started(0)
        ' With 0 left, cmdStart stays hidden and lblUpdate explains the licence limit, yet
        ' lblStatus still shows the update text.
        Assert.False(form.cmdStart.Visible)
        Assert.StartsWith("You have exceeded your number of licensed scans", form.lblUpdate.Text)
        Assert.Equal("Program Requires Update", form.lblStatus.Text)
        form.Close()
    End Sub

    <Fact>
    Public Sub AnalyzeOneDumpGivesReportSummaryRowAndUsers()
        Dim form = Analyzed(DumpText)
        ' printstring is the form's private report, read by reflection, and each finding below
        ' must appear in it as a plain substring.
        Dim report As String = Field(form, "printstring")
        For Each finding In {"<H1>SRV01</H1>", "Domain Controller", "10.0.0.5", "Share: IPC$", "NTFS file system", "All users have full permission on C:\boot.ini", "SeNetworkLogonRight is granted", "AuditAccountLogon: all", "Microsoft Windows Server 2003", "PLEASE NOTE", "33% of 3 enabled domain accounts", "toggle('ipcshare'"}
            Assert.Contains(finding, report)
        Next
        Assert.Equal(1, Filled(form.DataGridView1))
        Dim row = form.DataGridView1.Rows(0)
        Assert.Equal("SRV01", row.Cells(0).Value)
        Assert.Equal("2003", row.Cells(1).Value)
        Assert.Equal(5, row.Cells(5).Value)
        Assert.Equal("Yes", row.Cells(18).Value)
        Assert.Equal("No", row.Cells(19).Value)
        Assert.Equal("all", row.Cells(22).Value)
        Assert.Equal("Yes", row.Cells(39).Value)
        Assert.Equal("bsmith", form.DGVadUsers.Rows(1).Cells(0).Value)
        Assert.Equal("Disabled", form.DGVadUsers.Rows(3).Cells(3).Value)
        ' A new form starts at 55555555, as the next test shows when nothing runs, so one analysis
        ' leaves 55555554.
        Assert.Equal(55555554, form.remaining)
        Assert.Equal("Analyze 1 dump", form.cmdStart.Text)
    End Sub

    <Fact>
    Public Sub WithoutAComputerTypeNothingIsAnalyzed()
        Dim form = FormFor(DumpText)
        ' Setting -1 clears the choice, so cmdStart must stop at its message before a row is made
        ' or an analysis is counted.
        form.cboCompType.SelectedIndex = -1
        Using d As New Dialogs()
            Press(form.cmdStart)
            Assert.Contains("Please select a computer type", d.Said)
        End Using
        Assert.Equal(0, Filled(form.DataGridView1))
        Assert.Equal(55555555, form.remaining)
        Assert.True(form.cboCompType.Enabled)
    End Sub

    <Fact>
    Public Sub TheLastLicensedAnalysisLocksTheForm()
        Dim form = FormFor(DumpText)
        ' With 1 left, this analysis uses the last one, so remaining drops to 0 and the form locks
        ' at once.
        form.remaining = 1
        Using d As New Dialogs()
            Press(form.cmdStart)
            Assert.Contains("licensed number of analyses have been completed", d.Said)
        End Using
        Assert.Equal(0, form.remaining)
        Assert.Equal("License Exceeded", form.TabControl1.TabPages(3).Text)
        Assert.False(form.cmdStart.Enabled)
        Assert.False(form.cmdBrowse.Enabled)
    End Sub

    <Fact>
    Public Sub AnOlderDumpScriptIsPointedOutOnce()
        Dim form = FormFor(Replace(DumpText, "Script Version=31", "Script Version=30"))
        Using d As New Dialogs()
            Press(form.cmdStart)
            Press(form.cmdStart)
            ' Splitting on the phrase gives one more piece than it occurs, so UBound 1 means the
            ' warning came once over both presses, though both dumps were analyzed.
            Assert.Equal(1, UBound(Split(d.Said, "version 30 of the configuration dump script")))
        End Using
        Assert.Equal(2, Filled(form.DataGridView1))
    End Sub

    <Fact>
    Public Sub MissingPartsLeaveTheirCellsEmpty()
        ' With an empty body, WithPart removes the USERS and DOMAINPOLICY parts outright. The
        ' cells they feed stay Nothing, cell 22 reads "none" instead of "all", and the user grid
        ' stays empty.
        Dim form = Analyzed(WithPart(WithPart(DumpText, "USERS", ""), "DOMAINPOLICY", ""))
        Dim row = form.DataGridView1.Rows(0)
        Assert.Equal(5, row.Cells(5).Value)
        Assert.Null(row.Cells(7).Value)
        Assert.Null(row.Cells(19).Value)
        Assert.Equal("none", row.Cells(22).Value)
        Assert.Null(row.Cells(31).Value)
        Assert.Equal(0, Filled(form.DGVadUsers))
    End Sub

    <Fact>
    Public Sub NistLevelsPassAtTheirLimitAndFailOneDayBeyond()
        ' 8 characters with complexity: 24 bits, so level 1 allows 2^14 guesses and level 2 2^10.
        Dim pol As String = "[System Access]" & vbCrLf & "MinimumPasswordLength = 8" & vbCrLf & "PasswordComplexity = 1" & vbCrLf & "LockoutBadCount = 16" & vbCrLf & "LockoutDuration = 1440" & vbCrLf & "MaximumPasswordAge = "
        ' Lockout allows 16 guesses per 1440-minute day, so 2^14 guesses last 16384 / 16 = 1024
        ' days. The local policy at 1024 sits on the level 1 limit, and the domain policy at 1025
        ' is one day beyond it.
        Dim form = Analyzed(WithPart(WithPart(DumpText, "LOCALPOLICY", pol & "1024"), "DOMAINPOLICY", pol & "1025"))
        Dim row = form.DataGridView1.Rows(0)
        Assert.Equal("Yes", row.Cells(18).Value)
        Assert.Equal("No", row.Cells(19).Value)
        Assert.Equal("No", row.Cells(20).Value)
    End Sub

    <Fact>
    Public Sub OpenPortsAreReportedOnlyWhenChosen()
        Assert.DoesNotContain("Remote Desktop", CStr(Field(Analyzed(DumpText, False), "printstring")))
        Assert.Contains("0.0.0.0:3389 for Remote Desktop", CStr(Field(Analyzed(DumpText, True), "printstring")))
    End Sub

    <Fact>
    Public Sub PolicyRequirementsRegradeTheSummaryAndAreKept()
        Dim form = Analyzed(DumpText)
        form.loadsettings()
        Dim before As Decimal = form.polMinLen.Value
        ' Changing polMinLen regrades the summary without another press of cmdStart. At 6, cell 10
        ' stays white; at 8 it turns coral while cell 9 is white.
        form.polMinLen.Value = 6
        Assert.Equal(Color.White, form.DataGridView1.Rows(0).Cells(10).Style.BackColor)
        form.polMinLen.Value = 8
        Assert.Equal(Color.White, form.DataGridView1.Rows(0).Cells(9).Style.BackColor)
        Assert.Equal(Color.Coral, form.DataGridView1.Rows(0).Cells(10).Style.BackColor)
        Dim later As New Windows_Analyzer.frmMain()
        ' A fresh form that reads 8 shows the value was stored, not just held by the control.
        later.loadsettings()
        Assert.Equal(8D, later.polMinLen.Value)
        ' The stored setting outlives this form, so the old value is put back for later tests.
        form.polMinLen.Value = before
    End Sub
End Class
