'The checks of the registry, permissions and patches, through cmdStart
Public Class CheckTests

    Private Function ReportWith(ByVal registryKey As String, Optional ByVal autoexec As String = "C:\autoexec.bat BUILTIN\Users:C") As String
        ' The given registry lines go under a lanmanserver parameters key placed just before the
        ' USERS part. With the default autoexec argument, the Replace puts the same text back and
        ' leaves the permissions as they were.
        Dim dump As String = Replace(DumpText, "*** USERS ***", "[HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\services\lanmanserver\parameters]" & vbCrLf & registryKey & vbCrLf & vbCrLf & "*** USERS ***")
        Return Field(Analyzed(Replace(dump, "C:\autoexec.bat BUILTIN\Users:C", autoexec)), "printstring")
    End Function

    <Fact>
    Public Sub AdministrativeSharesAndEveryoneGrantsAreReported()
        ' AutoShareWks at 1 must be reported as shares left on, and an Everyone change grant on
        ' autoexec.bat as open to any user. The second call turns both round.
        Dim report As String = ReportWith("""AutoShareWks""=dword:00000001", "C:\autoexec.bat Everyone:C")
        Assert.Contains("shares are not disabled :-(", report)
        Assert.DoesNotContain("shares are disabled :-)", report)
        Assert.Contains("C:\autoexec.bat can be changed by any user :-(", report)
        report = ReportWith("""AutoShareServer""=dword:00000000", "C:\autoexec.bat BUILTIN\Administrators:F")
        Assert.Contains("shares are disabled :-)", report)
        Assert.DoesNotContain("can be changed by any user", report)
    End Sub

    <Fact>
    Public Sub LastUserNameAndRecoveryConsoleAreReadTheRightWayRound()
        ' Each dword holds seven zeros, so the "0" or "1" added below completes the eight hex
        ' digits.
        Dim policies As String = vbCrLf & vbCrLf & "[HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows\CurrentVersion\policies\system]" & vbCrLf & """DontDisplayLastUserName""=dword:0000000"
        Dim console As String = vbCrLf & vbCrLf & "[HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows NT\CurrentVersion\Setup\RecoveryConsole]" & vbCrLf & """SecurityLevel""=dword:0000000"
        ' 0 must give the name-shown and not-allowed cases and 1 the opposite, so a reading done
        ' the wrong way round fails.
        Dim report As String = ReportWith(policies & "0" & console & "0")
        Assert.DoesNotContain("Last username used successfully is not displayed", report)
        Assert.Contains("Automatic administrative logon is not allowed on the recovery console", report)
        report = ReportWith(policies & "1" & console & "1")
        Assert.Contains("Last username used successfully is not displayed", report)
        Assert.Contains("Automatic administrative logon is allowed on the recovery console", report)
    End Sub

    <Fact>
    Public Sub AValueContinuedOverSeveralLinesIsReadWhole()
        ' The hex(7) value ends its first line with a backslash and goes on in the next. Both
        ' names are expected, so the lines must be joined before the value is read.
        Dim report As String = ReportWith("""restrictnullsessaccess""=dword:00000001" & vbCrLf & """NullSessionPipes""=hex(7):43,00,4f,00,4d,00,4e,00,41,00,50,00,00,00,43,00,\" & vbCrLf & "  4f,00,4d,00,4e,00,4f,00,44,00,45,00,00,00,00,00")
        Assert.Contains("pipes: <ul><li>COMNAP<li>COMNODE</ul>", report)
    End Sub

    <Fact>
    Public Sub VistaPatchesAreChecked()
        Dim form = FormFor(Replace(Replace(DumpText, "Microsoft Windows Server 2003", "Windows Vista (TM) Business"), "Service Pack 2", "Service Pack 1"))
        ' The dump now reads as Vista SP1, and only the last of the seven numeric fields is above
        ' -1. The patch, which is absent from the dump, is expected to show as missing.
        form.updates = "943078" & vbTab & "07-066" & vbTab & "December 11, 2007" & vbTab & "Windows Kernel" & vbTab & "-1" & vbTab & "-1" & vbTab & "-1" & vbTab & "-1" & vbTab & "-1" & vbTab & "-1" & vbTab & "1"
        Using New Dialogs()
            Press(form.cmdStart)
        End Using
        Assert.Contains("Windows Kernel (943078): MS07-066</a> is not installed", CStr(Field(form, "printstring")))
    End Sub
End Class
