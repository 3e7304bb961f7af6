'Issue 7: the administrative shares and Everyone checks, through cmdStart
Public Class CheckTests

    Private Function ReportWith(ByVal registryKey As String, ByVal autoexec As String) As String
        Dim dump As String = Replace(DumpText, "*** USERS ***", "[HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\services\lanmanserver\parameters]" & vbCrLf & registryKey & vbCrLf & vbCrLf & "*** USERS ***")
        Return Field(Analyzed(Replace(dump, "C:\autoexec.bat BUILTIN\Users:C", autoexec)), "printstring")
    End Function

    <Fact>
    Public Sub AdministrativeSharesAndEveryoneGrantsAreReported()
        Dim report As String = ReportWith("""AutoShareWks""=dword:00000001", "C:\autoexec.bat Everyone:C")
        Assert.Contains("shares are not disabled :-(", report)
        Assert.DoesNotContain("shares are disabled :-)", report)
        Assert.Contains("C:\autoexec.bat can be changed by any user :-(", report)
        report = ReportWith("""AutoShareServer""=dword:00000000", "C:\autoexec.bat BUILTIN\Administrators:F")
        Assert.Contains("shares are disabled :-)", report)
        Assert.DoesNotContain("can be changed by any user", report)
    End Sub
End Class
