Imports System.IO
Imports Microsoft.Win32

'Folder analysis, Save, Browse, and the Options tab
Public Class FolderAndOptionsTests

    Private Function FolderRun(ByVal remaining As Integer, ByRef said As String) As Windows_Analyzer.frmMain
        Dim form As New Windows_Analyzer.frmMain()
        form.cboCompType.SelectedIndex = 6
        form.remaining = remaining
        ' Each file names a different server: a.dmp is SRV01, b.txt is SRV02 and notes.log is
        ' SRV03. The grid's contents and order therefore show which files were taken.
        form.FolderBrowserDialog1.SelectedPath = DumpFolder("b.txt", Replace(DumpText, "=SRV01", "=SRV02"), "a.dmp", DumpText, "notes.log", Replace(DumpText, "=SRV01", "=SRV03"))
        Using d As New Dialogs()
            Press(form.cmdFolderAnalyze)
            ' said is ByRef so the caller also gets what the message boxes showed.
            said = d.Said
        End Using
        Return form
    End Function

    <Fact>
    Public Sub FolderAnalysisTakesEachDumpInNameOrder()
        Dim said As String = ""
        Dim form = FolderRun(10, said)
        ' Only a.dmp and b.txt make rows, in name order, and SRV03's notes.log gives none.
        ' printstring ends up holding the last report, SRV02.
        Assert.Equal(2, Filled(form.DataGridView1))
        Assert.Equal("SRV01", form.DataGridView1.Rows(0).Cells(0).Value)
        Assert.Equal("SRV02", form.DataGridView1.Rows(1).Cells(0).Value)
        Assert.Contains("<H1>SRV02</H1>", CStr(Field(form, "printstring")))
        ' Two analyzed dumps take remaining from 10 to 8.
        Assert.Equal(8, form.remaining)
        Assert.Equal("Analyze 1 dump", form.cmdStart.Text)
        Assert.True(form.cmdBrowse.Enabled And form.cmdSave.Enabled And form.cboCompType.Enabled)
    End Sub

    <Fact>
    Public Sub FolderAnalysisStopsAndLocksWhenAnalysesRunOut()
        Dim said As String = ""
        Dim form = FolderRun(1, said)
        ' With 1 left, the first dump uses it up, so the second is never analyzed and the folder
        ' button locks.
        Assert.Equal(1, Filled(form.DataGridView1))
        Assert.Contains("licensed number of analyses have been completed", said)
        Assert.Equal("License Exceeded", form.TabControl1.TabPages(3).Text)
        Assert.False(form.cmdFolderAnalyze.Enabled)
    End Sub

    <Fact>
    Public Sub SaveWritesTheReportUnderTheComputersName()
        Dim form = Analyzed(DumpText)
        Dim saved As String = Path.Combine(DumpFolder(), "report.html")
        ' Dialogs types this path into the Save box and records the name the form suggested, which
        ' must be the computer's name.
        Using d As New Dialogs With {.SaveAs = saved}
            Press(form.cmdSave)
            Assert.Contains("SRV01.html", d.Said)
        End Using
        ' The file is the report plus the closing body and html tags.
        Assert.Equal(Field(form, "printstring") & "</body></html>", File.ReadAllText(saved))
    End Sub

    <Fact>
    Public Sub TheFileNameBoxEnablesAnalyzeOnlyForAnExistingFile()
        Dim form = FormFor(DumpText)
        Assert.True(form.cmdStart.Enabled)
        ' Editing the name checks the file again, so a path that no longer exists disables
        ' cmdStart and reports it in lblStatus.
        form.txtFileName.Text = form.txtFileName.Text & ".missing"
        Assert.False(form.cmdStart.Enabled)
        Assert.Equal("File doesn't exist", form.lblStatus.Text)
    End Sub

    <Fact>
    Public Sub InstalledPatchesAreListedOnlyWhenChosen()
        Dim form = FormFor(DumpText)
        ' Seven numeric fields follow each patch's number, bulletin, date and text. With installed
        ' patches hidden, only the made-up 950000 may appear, as missing, and 958644 must not
        ' appear at all.
        form.updates = "958644" & vbTab & "08-067" & vbTab & "October 23, 2008" & vbTab & "Server service" & vbTab & "-1" & vbTab & "-1" & vbTab & "-1" & vbTab & "4" & vbTab & "2" & vbTab & "3" & vbTab & "-1" & vbCrLf &
                       "950000" & vbTab & "08-001" & vbTab & "January 8, 2008" & vbTab & "Made up" & vbTab & "-1" & vbTab & "-1" & vbTab & "-1" & vbTab & "4" & vbTab & "2" & vbTab & "3" & vbTab & "-1"
        form.chkShowInstalledUps.Checked = False
        Using New Dialogs()
            Press(form.cmdStart)
        End Using
        Dim report As String = Field(form, "printstring")
        Assert.Contains("Made up (950000): MS08-001</a> is not installed", report)
        Assert.DoesNotContain("(958644)", report)
    End Sub

    <Fact>
    Public Sub OtherOptionsKeepDigitsStoreTheLicenceAndOptOut()
        Dim form As New Windows_Analyzer.frmMain()
        form.txtProxyPort.Text = "8080"
        Assert.Equal("8080", form.txtProxyPort.Text)
        form.txtProxyPort.Text = "80a"
        ' One letter in the port clears the whole box rather than dropping just that character.
        Assert.Equal("", form.txtProxyPort.Text)
        form.txtLicense.Text = "TEST-LICENCE"
        ' The licence reaches the registry as it is typed, with no separate save step.
        Assert.Equal("TEST-LICENCE", form.ReadRegValue(RegistryHive.LocalMachine, "SOFTWARE\BrireTor\WindowsAnalyzer\", "License"))
        Using New Dialogs()
            ' Pressing chkStats under Dialogs confirms its message, after which TabPage4 is
            ' removed from the tabs.
            Press(form.chkStats)
        End Using
        Assert.False(form.TabControl1.TabPages.Contains(form.TabPage4))
    End Sub
End Class
