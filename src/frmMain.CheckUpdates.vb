Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " CheckUpdates "
    '************************ PATCH TOOL ******************************
    Public Function CheckUpdates(ByRef SysRoot As String, ByRef SysInfo As String) As Object
        ' Builds and returns the HTML patch table. It reads the shared OS, SP, IE, IIS and updates
        ' values and rewrites OS, IE and IIS in place. It passes SysRoot and SysInfo to UpdateTest
        ' for every record. IIe, IISi and SPii are Object, so every comparison on them below is
        ' late-bound; each holds an Integer of 0 or more.
        Dim IIe, IISi As Object
        ' SPii is the only derived number that appears in every hotfix condition below. IIe is
        ' compared only with 6, and IISi only with 5 or 6, so any other value of those two simply
        ' fails the rows that test them.
        Dim msInstalled, msNotInstalled As String
        Dim SPii As Object
        ' This opens the table and writes its header row. Everything appended after this point
        ' must be table-row markup, because the table is closed only at the end.
        Dim patchinfo As Object = "<BR><BR><B>PLEASE NOTE:<BR>The following list of installed patches is intended only to provide a sense of when patches were last installed.  Some of the listed patches may not be applicable for the computer being tested.<BR></b><table border=1 cellspacing=0><TR><TD><B>Patch</b></td><td><B>Windows Version(s)</b></td><td><B>Release Date</b></td><td><B>Patched Date</b></td></tr>"
        ' Both strings start empty and appear again only after the loop. If updates holds no
        ' usable record, UpdateTest is never called, both stay empty, and the table gets only its
        ' header row plus any hotfix rows.
        msInstalled = ""
        msNotInstalled = ""

        ' Each test sees the value an earlier test may have written. The short values written here
        ' ("2000", "XP", "2003", "98", "NT 4.0", "Vista") contain none of the later patterns, so the
        ' first pattern in this order that the original text contains decides the result. For
        ' example, text holding both "2003" and "XP" ends as "2003". These are substring tests, so
        ' any text containing those characters counts. Text that matches none of them is left
        ' unchanged.
        If InStr(OS, "2000") > 0 Then OS = "2000"
        ' InStr here has no compare argument, so case sensitivity follows the Option Compare
        ' setting in force for this file. Under the default binary compare, lower-case text such
        ' as "windows xp" would not match the "XP" test, and OS would keep its full text.
        If InStr(OS, "2002") > 0 Then OS = "XP"
        ' Example: "Windows Server 2003, Enterprise Edition" matches only this test and becomes
        ' "2003". That short value then fails the "XP", "95", "98", "NT 4.0" and "Vista" tests
        ' that follow, so it stays "2003".
        If InStr(OS, "2003") > 0 Then OS = "2003"
        ' The "XP" test comes after the year tests. For text such as "Windows XP Professional",
        ' the year tests leave OS alone and this test reduces it to "XP", the exact value every XP
        ' bound below compares against.
        If InStr(OS, "XP") > 0 Then OS = "XP"

        ' Windows 95 is folded into "98", so both share one value in every later comparison.
        If InStr(OS, "95") > 0 Then OS = "98"
        ' Text holding "98" anywhere, such as inside a build string, also becomes "98". No hotfix
        ' check below compares OS with "98" or "NT 4.0", so those values reach only UpdateTest,
        ' through its OS argument.
        If InStr(OS, "98") > 0 Then OS = "98"

        ' OS is not declared in this function, so the short value replaces the original text for
        ' every later reader. Each short value maps back to itself here, so a second call of
        ' CheckUpdates leaves OS unchanged.
        If InStr(OS, "NT 4.0") > 0 Then OS = "NT 4.0"
        ' Only the Vista rows use the strict bound SPii < 1. Any " 1" or higher space-digit pair
        ' in SP therefore removes every Vista row from the table.
        If InStr(OS, "Vista") > 0 Then OS = "Vista"
        ' Zero is the result when nothing matches. An unread service pack therefore counts as none
        ' and passes every "SPii <= n" and "SPii < 1" bound below. IIe and IISi left at 0 fail the
        ' IE 6 and IIS 5-or-6 tests.
        SPii = 0
        IIe = 0
        IISi = 0


        ' The checks run from " 1" up to " 11", and each match overwrites the one before, so the
        ' highest number found wins. " 1" also matches inside " 10" and " 11". For "Service Pack
        ' 11" the value is first set to 1 and then replaced by 11 at the last check. The leading
        ' space is part of each pattern, so text such as "SP2" with no space leaves SPii at 0.
        If InStr(SP, " 1") > 0 Then SPii = 1
        ' Example: "Service Pack 2" matches this test and no later one, giving 2. A space-digit
        ' pair anywhere else in SP also counts, so "Build 5 Service Pack 1" ends at 5, because the
        ' " 5" test runs after the " 1" test.
        If InStr(SP, " 2") > 0 Then SPii = 2
        If InStr(SP, " 3") > 0 Then SPii = 3
        If InStr(SP, " 4") > 0 Then SPii = 4
        If InStr(SP, " 5") > 0 Then SPii = 5
        If InStr(SP, " 6") > 0 Then SPii = 6
        If InStr(SP, " 7") > 0 Then SPii = 7
        If InStr(SP, " 8") > 0 Then SPii = 8
        If InStr(SP, " 9") > 0 Then SPii = 9
        ' For "Service Pack 10", the " 1" test and this one match and the " 11" test does not, so
        ' SPii ends at 10. A two-digit value exceeds every bound below, the largest of which is
        ' SPii <= 4, so such a system gets no hotfix rows.
        If InStr(SP, " 10") > 0 Then SPii = 10
        If InStr(SP, " 11") > 0 Then SPii = 11

        ' Only the first two characters are read, and they must be a single digit followed by a
        ' dot. "6.0.2900" gives 6. "10.0" or "11.0" start with "10" or "11", match nothing, and
        ' leave IIe at 0. The length guard keeps Substring from throwing on text shorter than two
        ' characters; Len returns 0 for both an empty and a Nothing IE.
        If Len(IE) >= 2 Then
            ' Each test takes a new two-character Substring and compares it exactly. A version
            ' with a leading space or letter matches none of them and leaves IIe at 0. Example:
            ' "6.0.2900.2180" gives "6." and IIe becomes 6.
            If IE.Substring(0, 2) = "1." Then IIe = 1
            If IE.Substring(0, 2) = "2." Then IIe = 2
            If IE.Substring(0, 2) = "3." Then IIe = 3
            If IE.Substring(0, 2) = "4." Then IIe = 4
            If IE.Substring(0, 2) = "5." Then IIe = 5
            If IE.Substring(0, 2) = "6." Then IIe = 6
            ' IE 7 sets IIe to 7, which fails the IIe = 6 rows. The IE 7 rows do not use IIe; they
            ' test the IE text itself with StartsWith("7").
            If IE.Substring(0, 2) = "7." Then IIe = 7
            If IE.Substring(0, 2) = "8." Then IIe = 8
            If IE.Substring(0, 2) = "9." Then IIe = 9
        End If

        ' IIS is not declared in this function, so this overwrite is seen by every later reader of
        ' IIS, not just here. Checking IsNumeric first keeps CInt from throwing on text such as ""
        ' or letters.
        If Not IsNumeric(Trim(IIS)) Then IIS = "0"

        ' CInt rounds instead of truncating, and halves go to the even number: "5.1" gives 5,
        ' "5.5" gives 6, "6.5" gives 6. Numeric text beyond the Integer range throws
        ' OverflowException here.
        IISi = CInt(Trim(IIS))

        ' This runs after the parse above, so it does not change IIe. It makes IE hold text so
        ' that IE.StartsWith below never runs on Nothing. In VB, Nothing compares equal to "", so
        ' a Nothing value is replaced as well.
        If IE = "" Then IE = "0"


        ' Each line of updates is one record with tab-separated fields. updateLines and
        ' updateFields are not declared in this function, so their contents remain after it
        ' returns.
        updateLines = Split(updates, vbCrLf)
        ' The For bound UBound(updateLines) is evaluated once, when the loop starts. counter rises
        ' from 0, so records reach UpdateTest in the order they appear in updates.
        Dim counter As Integer

        ' A line with fewer than 11 tab-separated fields ends the whole loop, not just that line.
        ' Records after a blank or short line are never tested. A trailing vbCrLf gives a final
        ' empty element, which stops the loop after the last record. An empty updates gives a
        ' single empty element, so UpdateTest is never called.
        For counter = 0 To UBound(updateLines)
            ' Lines are split only on vbCrLf. If updates used bare line feeds, Split would return
            ' a single element holding all the text, and its tab-separated fields would run across
            ' those line breaks.
            updateFields = Split(updateLines(counter), vbTab)

            ' Ten tabs give eleven fields and UBound 10, the smallest count that passes. A line
            ' with more tabs also passes, and its extra fields are dropped.
            If UBound(updateFields) >= 10 Then
                ' Fields 0 to 3 come before the two result strings, and fields 4 to 10 come after
                ' the derived OS, SPii, IIe and IISi. This argument order must match the parameter
                ' list of UpdateTest. Fields past index 10 are ignored.
                Call UpdateTest(SysInfo, SysRoot, updateFields(0), updateFields(1), updateFields(2), updateFields(3), msInstalled, msNotInstalled, OS, SPii, IIe, IISi, updateFields(4), updateFields(5), updateFields(6), updateFields(7), updateFields(8), updateFields(9), updateFields(10))
            Else
                Exit For
            End If
        Next


        ' Only the text the two strings hold after the loop reaches the table.
        ' msNotInstalled is always added. msInstalled is added only when chkShowInstalledUps
        ' is checked.
        patchinfo = patchinfo & msNotInstalled

        ' The installed text goes after the missing text. When both are shown, everything in
        ' msNotInstalled comes before anything in msInstalled in the final table.
        If chkShowInstalledUps.Checked Then patchinfo = patchinfo & msInstalled


#Region " Hotfixes "
        ' Everything in this block runs only when wI is True. Each check adds a "not installed"
        ' row when its OS and service-pack bounds hold and neither marker for its KB number
        ' appears in SysRoot. It then sets tests(1) or tests(2) to 2.
        Dim wI As Boolean = False 'Write IMPORTANT
        ' VB's And and Or always evaluate both operands, unlike AndAlso and OrElse. So in every
        ' condition below, each InStr and each StartsWith call runs even when the OS bound has
        ' already ruled the row out. Each marker search starts at position 1 and uses
        ' vbTextCompare, so case is ignored. The result must exceed 1, so a marker at the very
        ' first character of SysRoot does not count.
        If wI Then
            'Vista Updates
            If OS = "Vista" And SPii < 1 And Not (InStr(1, SysRoot, "$NtUninstallKB943078$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB943078.log", vbTextCompare) > 1) Then
                ' Missing rows write three cells against the header's four; no Patched Date cell
                ' is written for a patch that is not installed.
                patchinfo = patchinfo & "<TR><TD valign=top><a href=""http://www.microsoft.com/technet/security/bulletin/MS07-066.mspx"" target=""_blank"">Vulnerability in Windows Kernel Could Allow Elevation of Privilege (943078): MS07-066</a> is not installed</td><td valign=top>Vista</td><td valign=top>December&nbsp;12,2007</td></tr>"
                ' tests is not declared in this function. The function writes only slots 1 and 2
                ' of it, with 2 for a missing patch and 1 for an installed one, and never reads it
                ' back.
                tests(1) = 2
            End If

            'IE7 updates
            If (IE.StartsWith("7") And ((OS = "2003" And SPii <= 2) Or (OS = "XP" And SPii <= 2))) And Not (InStr(1, SysRoot, "$NtUninstallKB943460$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB943460.log", vbTextCompare) > 1) Then
                ' The release date uses &nbsp; between month and day, so the browser keeps the
                ' date on one line inside its cell.
                patchinfo = patchinfo & "<TR><TD valign=top><a href=""http://www.microsoft.com/technet/security/bulletin/MS07-061.mspx"" target=""_blank"">Vulnerability in Windows URI Handling Could Allow Remote Code Execution (943460): MS07-061</a> is not installed</td><td valign=top>IE7, Windows XP, 2003</td><td valign=top>November&nbsp;13,2007</td></tr>"
                tests(1) = 2
            End If

            'Security Guidance for RPC
            If (OS = "2000" And SPii <= 4) Or (((OS = "2003" And SPii <= 2) Or (OS = "XP" And SPii <= 2) Or (OS = "Vista" And SPii < 1)) And Not (InStr(1, SysRoot, "$NtUninstallKB933729$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB933729.log", vbTextCompare) > 1)) Then
                patchinfo = patchinfo & "<TR><TD valign=top><a href=""http://www.microsoft.com/technet/security/bulletin/MS07-058.mspx"" target=""_blank"">Vulnerability in RPC Could Allow Denial of Service (933729): MS07-058</a> is not installed</td><td valign=top>Windows XP, 2000, 2003, Vista</td><td valign=top>October&nbsp;9,2007</td></tr>"
                tests(1) = 2
            End If
            ' Only OS = "2000" with SPii from 0 to 4 qualifies. Example: "Service Pack 4" gives 4
            ' and passes, while a " 5" anywhere in SP gives 5 and fails.
            If (OS = "2000" And SPii <= 4) And Not (InStr(1, SysRoot, "$NtUninstallKB938827$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB938827.log", vbTextCompare) > 1) Then
                patchinfo = patchinfo & "<TR><TD valign=top><a href=""http://www.microsoft.com/technet/security/bulletin/MS07-051.mspx"" target=""_blank"">Vulnerability in Microsoft Agent Could Allow Remote Code Execution (938827): MS07-051</a> is not installed</td><td valign=top>Windows XP, 2000, 2003</td><td valign=top>September&nbsp;12,2007</td></tr>"
                tests(1) = 2
            End If
            ' These are the most common bounds in this block: 2000 up to SP 4, 2003 up to SP 1,
            ' and XP up to SP 2. Example: XP with "Service Pack 3" gives SPii 3 and fails. 2003
            ' with "Service Pack 2" gives 2 and fails, while 2003 SP 1 passes.
            If ((OS = "2000" And SPii <= 4) Or (OS = "2003" And SPii <= 1) Or (OS = "XP" And SPii <= 2)) And Not (InStr(1, SysRoot, "$NtUninstallKB938829$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB938829.log", vbTextCompare) > 1) Then
                patchinfo = patchinfo & "<TR><TD valign=top><a href=""http://www.microsoft.com/technet/security/bulletin/ms07-046.mspx"" target=""_blank"">Vulnerability in GDI Could Allow Remote Code Execution (938829): MS07-046</a> is not installed</td><td valign=top>Windows XP, 2000, 2003</td><td valign=top>August&nbsp;14,2007</td></tr>"
                tests(1) = 2
            End If
            ' This row allows 2003 up to SP 2, one more than the common bound. So 2003 SP 2 with
            ' neither KB935839 name in SysRoot gets this row even where it gets none of the SP
            ' 1-bounded rows.
            If ((OS = "2000" And SPii <= 4) Or (OS = "2003" And SPii <= 2) Or (OS = "XP" And SPii <= 2)) And Not (InStr(1, SysRoot, "$NtUninstallKB935839$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB935839.log", vbTextCompare) > 1) Then
                patchinfo = patchinfo & "<TR><TD valign=top><a href=""http://www.microsoft.com/technet/security/Bulletin/MS07-035.mspx"" target=""_blank"">Vulnerability in Win 32 API Could Allow Remote Code Execution (935839): MS07-035</a> is not installed</td><td valign=top>Windows XP, 2000, 2003</td><td valign=top>June&nbsp;12,2007</td></tr>"
                tests(1) = 2
            End If
            ' Vista at SP 0 is added to the 2003-up-to-SP-2 bounds. Vista with SPii 0 and neither
            ' KB925902 name present gets this row.
            If ((OS = "2000" And SPii <= 4) Or (OS = "2003" And SPii <= 2) Or (OS = "XP" And SPii <= 2) Or (OS = "Vista" And SPii < 1)) And Not (InStr(1, SysRoot, "$NtUninstallKB925902$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB925902.log", vbTextCompare) > 1) Then
                patchinfo = patchinfo & "<TR><TD valign=top><a href=""http://www.microsoft.com/technet/security/Bulletin/ms07-017.mspx"" target=""_blank"">Vulnerabilities in GDI Could Allow Remote Code Execution (925902): MS07-017</a> is not installed</td><td valign=top>Windows XP, 2000, 2003, Vista</td><td valign=top>April&nbsp;3,2007</td></tr>"
                tests(1) = 2
            End If
            ' Example: Vista with "Service Pack 1" gives SPii 1 and fails SPii < 1, while XP SP 2
            ' still passes. The same SysRoot text can therefore add this row for XP but not for
            ' Vista SP 1.
            If ((OS = "2000" And SPii <= 4) Or (OS = "2003" And SPii <= 2) Or (OS = "XP" And SPii <= 2) Or (OS = "Vista" And SPii < 1)) And Not (InStr(1, SysRoot, "$NtUninstallKB931261$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB931261.log", vbTextCompare) > 1) Then
                patchinfo = patchinfo & "<TR><TD valign=top><a href=""http://www.microsoft.com/technet/security/Bulletin/ms07-019.mspx"" target=""_blank"">Vulnerabilities in Universal Plug and Play Could Allow Remote Code Execution (931261): MS07-019</a> is not installed</td><td valign=top>Windows XP, 2000, 2003, Vista</td><td valign=top>April&nbsp;10,2007</td></tr>"
                tests(1) = 2
            End If
            ' Vista is not part of this bound, so Vista SP 0 without the KB932168 marker adds no
            ' row here.
            If ((OS = "2000" And SPii <= 4) Or (OS = "2003" And SPii <= 2) Or (OS = "XP" And SPii <= 2)) And Not (InStr(1, SysRoot, "$NtUninstallKB932168$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB932168.log", vbTextCompare) > 1) Then
                patchinfo = patchinfo & "<TR><TD valign=top><a href=""http://www.microsoft.com/technet/security/Bulletin/ms07-020.mspx"" target=""_blank"">Vulnerabilities in Microsoft Agent Could Allow Remote Code Execution (932168): MS07-020</a> is not installed</td><td valign=top>Windows XP, 2000, 2003</td><td valign=top>April&nbsp;10,2007</td></tr>"
                tests(1) = 2
            End If
            If ((OS = "2000" And SPii <= 4) Or (OS = "2003" And SPii <= 2) Or (OS = "XP" And SPii <= 2) Or (OS = "Vista" And SPii < 1)) And Not (InStr(1, SysRoot, "$NtUninstallKB930178$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB930178.log", vbTextCompare) > 1) Then
                patchinfo = patchinfo & "<TR><TD valign=top><a href=""http://www.microsoft.com/technet/security/Bulletin/ms07-021.mspx"" target=""_blank"">Vulnerabilities in CSRSS Could Allow Remote Code Execution (930178): MS07-021</a> is not installed</td><td valign=top>Windows XP, 2000, 2003, Vista</td><td valign=top>April&nbsp;10,2007</td></tr>"
                tests(1) = 2
            End If
            ' From this row on, most missing rows write tests(2) instead of tests(1), while the OS
            ' and service-pack bounds keep the same form.
            If ((OS = "2000" And SPii <= 4) Or (OS = "2003" And SPii <= 1) Or (OS = "XP" And SPii <= 2)) And Not (InStr(1, SysRoot, "$NtUninstallKB918118$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB918118.log", vbTextCompare) > 1) Then
                patchinfo = patchinfo & "<TR><TD valign=top><a href=""http://www.microsoft.com/technet/security/Bulletin/ms07-013.mspx"" target=""_blank"">Vulnerability in Microsoft RichEdit Could Allow Remote Code Execution (918118): MS07-013</a> is not installed</td><td valign=top>Windows XP, 2000, 2003</td><td valign=top>February&nbsp;13,2007</td></tr>"
                tests(2) = 2
            End If
            If ((OS = "2000" And SPii <= 4) Or (OS = "2003" And SPii <= 1) Or (OS = "XP" And SPii <= 2)) And Not (InStr(1, SysRoot, "$NtUninstallKB926436$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB926436.log", vbTextCompare) > 1) Then
                patchinfo = patchinfo & "<TR><TD valign=top><a href=""http://www.microsoft.com/technet/security/Bulletin/ms07-011.mspx"" target=""_blank"">Vulnerability in Microsoft OLE Dialog Could Allow Remote Code Execution (926436): MS07-011</a> is not installed</td><td valign=top>Windows XP, 2000, 2003</td><td valign=top>February&nbsp;13,2007</td></tr>"
                tests(2) = 2
            End If
            If ((OS = "2003" And SPii <= 1) Or (OS = "XP" And SPii <= 2)) And Not (InStr(1, SysRoot, "$NtUninstallKB928255$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB928255.log", vbTextCompare) > 1) Then
                ' 2000 is not in this bound, so only 2003 up to SP 1 and XP up to SP 2 can get
                ' this row.
                patchinfo = patchinfo & "<TR><TD valign=top><a href=""http://www.microsoft.com/technet/security/bulletin/ms07-006.mspx"" target=""_blank"">Vulnerability in Windows Shell Could Allow Elevation of Privilege (928255): MS07-006</a> is not installed</td><td valign=top>Windows XP, 2003</td><td valign=top>February&nbsp;13,2007</td></tr>"
                tests(2) = 2
            End If
            If ((OS = "2000" And SPii <= 4) Or (OS = "2003" And SPii <= 1) Or (OS = "XP" And SPii <= 2)) And Not (InStr(1, SysRoot, "$NtUninstallKB928843$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB928843.log", vbTextCompare) > 1) Then
                patchinfo = patchinfo & "<TR><TD valign=top><a href=""http://www.microsoft.com/technet/security/Bulletin/ms07-008.mspx"" target=""_blank"">Vulnerability in HTML Help ActiveX Control Could Allow Remote Code Execution (928843): MS07-008</a> is not installed</td><td valign=top>Windows XP, 2000, 2003</td><td valign=top>February&nbsp;13,2007</td></tr>"
                tests(2) = 2
            End If
            If ((OS = "2000" And SPii <= 4) Or (OS = "2003" And SPii <= 1) Or (OS = "XP" And SPii <= 2)) And Not (InStr(1, SysRoot, "$NtUninstallKB929969$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB929969.log", vbTextCompare) > 1) Then
                patchinfo = patchinfo & "<TR><TD valign=top><a href=""http://www.microsoft.com/technet/security/Bulletin/MS07-004.mspx"" target=""_blank"">Vulnerability in Vector Markup Language Could Allow Remote Code Execution (929969): MS07-004</a> is not installed</td><td valign=top>Windows XP, 2000, 2003</td><td valign=top>January&nbsp;9,2007</td></tr>"
                tests(2) = 2
            End If

            If ((OS = "2000" And SPii <= 4) Or (OS = "2003" And SPii <= 1) Or (OS = "XP" And SPii <= 2)) And Not (InStr(1, SysRoot, "$NtUninstallKB923689$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB923689.log", vbTextCompare) > 1) Then
                patchinfo = patchinfo & "<TR><TD valign=top><a href=""http://www.microsoft.com/technet/security/Bulletin/MS06-078.mspx"" target=""_blank"">Vulnerability in Windows Media Format Could Allow Remote Code Execution (923689): MS06-078</a> is not installed</td><td valign=top>Windows XP, 2000, 2003</td><td valign=top>December&nbsp;12,2006</td></tr>"
                tests(2) = 2
            End If
            ' This row is for Windows 2000 only, and it writes slot 1 of tests, unlike the rows
            ' around it.
            If (OS = "2000" And SPii <= 4) And Not (InStr(1, SysRoot, "$NtUninstallKB926121$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB926121.log", vbTextCompare) > 1) Then
                patchinfo = patchinfo & "<TR><TD valign=top><a href=""http://www.microsoft.com/technet/security/Bulletin/MS06-077.mspx"" target=""_blank"">Vulnerability in Remote Installation Service Could Allow Remote Code Execution (926121): MS06-077</a> is not installed</td><td valign=top>Windows 2000</td><td valign=top>December&nbsp;12,2006</td></tr>"
                tests(1) = 2
            End If
            ' 2003 here needs SPii < 1, which is stricter than the SPii <= 1 used by its
            ' neighbours. 2003 SP 0 passes and 2003 SP 1 fails, while XP keeps the usual SP 2
            ' limit.
            If ((OS = "2003" And SPii < 1) Or (OS = "XP" And SPii <= 2)) And Not (InStr(1, SysRoot, "$NtUninstallKB926255$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB926255.log", vbTextCompare) > 1) Then
                patchinfo = patchinfo & "<TR><TD valign=top><a href=""http://www.microsoft.com/technet/security/Bulletin/MS06-075.mspx"" target=""_blank"">Vulnerability in Windows Could Allow Elevation of Privilege (926255): MS06-075</a> is not installed</td><td valign=top>Windows XP, 2003</td><td valign=top>December&nbsp;12,2006</td></tr>"
                tests(1) = 2
            End If
            If ((OS = "2000" And SPii <= 4) Or (OS = "2003" And SPii <= 1) Or (OS = "XP" And SPii <= 2)) And Not (InStr(1, SysRoot, "$NtUninstallKB928088$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB928088.log", vbTextCompare) > 1) Then
                patchinfo = patchinfo & "<TR><TD valign=top><a href=""http://www.microsoft.com/technet/security/Bulletin/MS06-071.mspx"" target=""_blank"">Vulnerability in Microsoft XML Core Services Could Allow Remote Code Execution (928088): MS06-071</a> is not installed</td><td valign=top>Windows XP, 2000, 2003</td><td valign=top>November&nbsp;14,2006</td></tr>"
                tests(2) = 2
            End If
            If ((OS = "2000" And SPii <= 4) Or (OS = "2003" And SPii <= 1) Or (OS = "XP" And SPii <= 2)) And Not (InStr(1, SysRoot, "$NtUninstallKB920213$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB920213.log", vbTextCompare) > 1) Then
                patchinfo = patchinfo & "<TR><TD valign=top><a href=""http://www.microsoft.com/technet/security/bulletin/MS06-068.mspx"" target=""_blank"">Vulnerability in Microsoft Agent Could Allow Remote Code Execution (920213): MS06-068</a> is not installed</td><td valign=top>Windows XP, 2000, 2003</td><td valign=top>November&nbsp;14,2006</td></tr>"
                tests(2) = 2
            End If
            If ((OS = "2000" And SPii <= 4) Or (OS = "2003" And SPii <= 1) Or (OS = "XP" And SPii <= 2)) And Not (InStr(1, SysRoot, "$NtUninstallKB923414$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB923414.log", vbTextCompare) > 1) Then
                ' The marker check is a text search on SysRoot, not a test of whether a file
                ' exists. Any occurrence of $NtUninstallKB923414$ or \KB923414.log in that text,
                ' wherever it sits, makes the patch count as installed.
                patchinfo = patchinfo & "<TR><TD valign=top><a href=""http://www.microsoft.com/technet/security/bulletin/ms06-063.mspx"" target=""_blank"">Vulnerability in Server Service Could Allow Denial of Service (923414): MS06-063</a> is not installed</td><td valign=top>Windows XP, 2000, 2003</td><td valign=top>October&nbsp;10,2006</td></tr>"
                tests(2) = 2
            End If
            If ((OS = "2000" And SPii <= 4) Or (OS = "2003" And SPii <= 1) Or (OS = "XP" And SPii <= 2)) And Not (InStr(1, SysRoot, "$NtUninstallKB924191$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB924191.log", vbTextCompare) > 1) Then
                patchinfo = patchinfo & "<TR><TD valign=top><a href=""http://www.microsoft.com/technet/security/bulletin/ms06-061.mspx"" target=""_blank"">Vulnerabilities in Microsoft XML Core Services Could Allow Remote Code Execution (924191): MS06-061</a> is not installed</td><td valign=top>Windows XP, 2000, 2003</td><td valign=top>October&nbsp;10,2006</td></tr>"
                tests(2) = 2
            End If
            If ((OS = "2000" And SPii <= 4) Or (OS = "2003" And SPii <= 1) Or (OS = "XP" And SPii <= 2)) And Not (InStr(1, SysRoot, "$NtUninstallKB923191$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB923191.log", vbTextCompare) > 1) Then
                patchinfo = patchinfo & "<TR><TD valign=top><a href=""http://www.microsoft.com/technet/security/bulletin/ms06-057.mspx"" target=""_blank"">Vulnerability in Windows Explorer Could Allow Remote Execution (923191): MS06-057</a> is not installed</td><td valign=top>Windows XP, 2000, 2003</td><td valign=top>October&nbsp;10,2006</td></tr>"
                tests(2) = 2
            End If
            If ((OS = "2000" And SPii <= 4) Or (OS = "2003" And SPii <= 1) Or (OS = "XP" And SPii <= 2)) And Not (InStr(1, SysRoot, "$NtUninstallKB925486$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB925486.log", vbTextCompare) > 1) Then
                patchinfo = patchinfo & "<TR><TD valign=top><a href=""http://www.microsoft.com/technet/security/bulletin/MS06-055.mspx"" target=""_blank"">Vulnerability in Vector Markup Language Could Allow Remote Code Execution (925486): MS06-055</a> is not installed</td><td valign=top>Windows XP, 2000, 2003</td><td valign=top>September&nbsp;26,2006</td></tr>"
                tests(2) = 2
            End If
            If ((OS = "2000" And SPii <= 4) Or (OS = "2003" And SPii <= 1) Or (OS = "XP" And SPii <= 2)) And Not (InStr(1, SysRoot, "$NtUninstallKB921883$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB921883.log", vbTextCompare) > 1) Then
                patchinfo = patchinfo & "<TR><TD valign=top><a href=""http://www.microsoft.com/technet/security/bulletin/ms06-040.mspx"" target=""_blank"">Vulnerability in Server Service Could Allow Remote Code Execution (921883): MS06-040</a> is not installed</td><td valign=top>Windows XP, 2000, 2003</td><td valign=top>August&nbsp;8,2006</td></tr>"
                tests(2) = 2
            End If
            ' Only Windows 2000 up to SP 4 is tested here. XP and 2003 values of OS cannot add
            ' this row, whatever their service pack.
            If (OS = "2000" And SPii <= 4) And Not (InStr(1, SysRoot, "$NtUninstallKB917008$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB917008.log", vbTextCompare) > 1) Then
                patchinfo = patchinfo & "<TR><TD valign=top><a href=""http://www.microsoft.com/technet/security/bulletin/ms06-044.mspx"" target=""_blank"">Vulnerability in Microsoft Management Console Could Allow Remote Code Execution (917008): MS06-044</a> is not installed</td><td valign=top>Windows 2000</td><td valign=top>August&nbsp;8,2006</td></tr>"
                tests(2) = 2
            End If
            If ((OS = "2000" And SPii <= 4) Or (OS = "2003" And SPii <= 1) Or (OS = "XP" And SPii <= 2)) And Not (InStr(1, SysRoot, "$NtUninstallKB922616$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB922616.log", vbTextCompare) > 1) Then
                patchinfo = patchinfo & "<TR><TD valign=top><a href=""http://www.microsoft.com/technet/security/Bulletin/MS06-046.mspx"" target=""_blank"">Vulnerability in HTML Help Could Allow Remote Code Execution (922616): MS06-046</a> is not installed</td><td valign=top>Windows XP, 2000, 2003</td><td valign=top>August&nbsp;8,2006</td></tr>"
                tests(2) = 2
            End If
            If ((OS = "2000" And SPii <= 4) Or (OS = "2003" And SPii <= 1) Or (OS = "XP" And SPii <= 2)) And Not (InStr(1, SysRoot, "$NtUninstallKB917422$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB917422.log", vbTextCompare) > 1) Then
                patchinfo = patchinfo & "<TR><TD valign=top><a href=""http://www.microsoft.com/technet/security/bulletin/ms06-051.mspx"" target=""_blank"">Vulnerability in Windows Kernel Could Result in Remote Code Execution (917422): MS06-051</a> is not installed</td><td valign=top>Windows XP, 2000, 2003</td><td valign=top>August&nbsp;8,2006</td></tr>"
                tests(2) = 2
            End If
            If ((OS = "2000" And SPii <= 4) Or (OS = "2003" And SPii <= 1) Or (OS = "XP" And SPii <= 2)) And Not (InStr(1, SysRoot, "$NtUninstallKB914388$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB914388.log", vbTextCompare) > 1) Then
                patchinfo = patchinfo & "<TR><TD valign=top><a href=""http://www.microsoft.com/technet/security/Bulletin/MS06-036.mspx"" target=""_blank"">Vulnerability in DHCP Client Service Could Allow Remote Code Execution (914388): MS06-036</a> is not installed</td><td valign=top>Windows XP, 2000, 2003</td><td valign=top>July&nbsp;11,2006</td></tr>"
                tests(2) = 2
            End If
            If ((OS = "2000" And SPii <= 4) Or (OS = "2003" And SPii <= 1) Or (OS = "XP" And SPii <= 2)) And Not (InStr(1, SysRoot, "$NtUninstallKB917159$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB917159.log", vbTextCompare) > 1) Then
                patchinfo = patchinfo & "<TR><TD valign=top><a href=""http://www.microsoft.com/technet/security/Bulletin/MS06-035.mspx"" target=""_blank"">Vulnerability in Server Service Could Allow Remote Code Execution (917159): MS06-035</a> is not installed</td><td valign=top>Windows XP, 2000, 2003</td><td valign=top>July&nbsp;11,2006</td></tr>"
                tests(2) = 2
            End If
            ' This applies only when IIS reports major version 5 or 6. When IIS is missing or
            ' non-numeric, IISi is 0 and the row is skipped.
            If ((IISi = 5 Or IISi = 6) And ((OS = "2000" And SPii <= 4) Or (OS = "2003" And SPii <= 1) Or (OS = "XP" And SPii <= 2))) And Not (InStr(1, SysRoot, "$NtUninstallKB917537$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB917537.log", vbTextCompare) > 1) Then
                ' Example: XP SP 2 with IIS "5.1" has IISi 5 after the CInt parse, so it qualifies
                ' when neither KB917537 name appears in SysRoot. IIS "7.0" gives 7 and adds no
                ' row.
                patchinfo = patchinfo & "<TR><TD valign=top><a href=""http://www.microsoft.com/technet/security/Bulletin/MS06-034.mspx"" target=""_blank"">Vulnerability in Microsoft Internet Information Services using Active Server Pages Could Allow Remote Code Execution (917537): MS06-034 </a> is not installed</td><td valign=top>Windows XP Pro, 2000, 2003 with IIS</td><td valign=top>July&nbsp;11,2006</td></tr>"
                tests(2) = 2
            End If
            ' Example: 2000 with "Service Pack 4" gives SPii 4, which passes SPii <= 4. The row is
            ' added when neither KB917953 name appears.
            If ((OS = "2000" And SPii <= 4) Or (OS = "2003" And SPii <= 1) Or (OS = "XP" And SPii <= 2)) And Not (InStr(1, SysRoot, "$NtUninstallKB917953$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB917953.log", vbTextCompare) > 1) Then
                patchinfo = patchinfo & "<TR><TD valign=top><a href=""http://www.microsoft.com/technet/security/Bulletin/MS06-032.mspx"" target=""_blank"">Vulnerability in TCP/IP Could Allow Remote Code Execution (917953): MS06-032 </a> is not installed</td><td valign=top>Windows XP, 2000, 2003</td><td valign=top>June&nbsp;13,2006</td></tr>"
                tests(2) = 2
            End If
            ' Only the $NtUninstallKB917736$ name is looked for here; the .log name is not.
            If (OS = "2000" And SPii <= 4) And Not (InStr(1, SysRoot, "$NtUninstallKB917736$", vbTextCompare) > 1) Then
                ' Because only the $NtUninstall name is searched, a SysRoot that shows just
                ' \KB917736.log still gets this missing row.
                patchinfo = patchinfo & "<TR><TD valign=top><a href=""http://www.microsoft.com/technet/security/Bulletin/MS06-031.mspx"" target=""_blank"">Vulnerability in RPC Mutual Authentication Could Allow Spoofing (917736): MS06-031 </a> is not installed</td><td valign=top>Windows 2000</td><td valign=top>June&nbsp;13,2006</td></tr>"
                tests(2) = 2
            End If
            If ((OS = "2000" And SPii <= 4) Or (OS = "2003" And SPii <= 1) Or (OS = "XP" And SPii <= 2)) And Not (InStr(1, SysRoot, "$NtUninstallKB914389$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB914389.log", vbTextCompare) > 1) Then
                patchinfo = patchinfo & "<TR><TD valign=top><a href=""http://www.microsoft.com/technet/security/Bulletin/MS06-030.mspx"" target=""_blank"">Vulnerability in Server Message Block Could Allow Elevation of Privilege (914389): MS06-030 </a> is not installed</td><td valign=top>Windows XP, 2000, 2003</td><td valign=top>June&nbsp;13,2006</td></tr>"
                tests(2) = 2
            End If

            If ((OS = "2000" And SPii <= 4) Or (OS = "2003" And SPii <= 1) Or (OS = "XP" And SPii <= 2)) And Not (InStr(1, SysRoot, "$NtUninstallKB911280$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB911280.log", vbTextCompare) > 1) Then
                patchinfo = patchinfo & "<TR><TD valign=top><a href=""http://www.microsoft.com/technet/security/Bulletin/MS06-025.mspx"" target=""_blank"">Vulnerability in Routing and Remote Access Could Allow Remote Code Execution (911280): MS06-025</a> is not installed</td><td valign=top>Windows XP, 2000, 2003</td><td valign=top>June&nbsp;13,2006</td></tr>"
                tests(2) = 2
            End If
            ' IIe = 6 limits this check and the next to IE 6. IE 7 or an unread version does not
            ' qualify.
            If (IIe = 6 And ((OS = "2003" And SPii <= 1) Or (OS = "XP" And SPii <= 2))) And Not (InStr(1, SysRoot, "$NtUninstallKB918439$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB918439.log", vbTextCompare) > 1) Then
                ' Only 2003 up to SP 1 and XP up to SP 2 with IE 6 qualify here. Example: XP SP 2
                ' with IE "6.0.2900" and no KB918439 name in SysRoot adds this row.
                patchinfo = patchinfo & "<TR><TD valign=top><a href=""http://www.microsoft.com/technet/security/Bulletin/MS06-022.mspx"" target=""_blank"">Vulnerability in ART Image Rendering Could Allow Remote Code Execution (918439): MS06-022 </a> is not installed</td><td valign=top>Windows XP, 2003 (windows 2000 only with IE6)</td><td valign=top>June&nbsp;13,2006</td></tr>"
                tests(2) = 2
            End If
            ' These bounds are the same as the previous row's, but the marker is tested
            ' separately. A system can get either row, both or neither, depending on which KB
            ' names SysRoot holds.
            If (IIe = 6 And ((OS = "2003" And SPii <= 1) Or (OS = "XP" And SPii <= 2))) And Not (InStr(1, SysRoot, "$NtUninstallKB916281$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB916281.log", vbTextCompare) > 1) Then
                patchinfo = patchinfo & "<TR><TD valign=top><a href=""http://www.microsoft.com/technet/security/Bulletin/MS06-021.mspx"" target=""_blank"">Cumulative Security Update for Internet Explorer (916281): MS06-021 </a> is not installed</td><td valign=top>Windows XP, 2000, 2003 with IE6</td><td valign=top>June&nbsp;13,2006</td></tr>"
                tests(2) = 2
            End If


            ' Installed rows are added only when chkShowInstalledUps is checked. Each one repeats
            ' the bounds of its missing check but with the marker test not negated. These rows are
            ' in italics and set tests(1) or tests(2) to 1. This block runs after the missing
            ' checks, so a 1 written here replaces a 2 written above in the same slot. For
            ' example, a missing MS06-040 sets tests(2) to 2, and any installed patch that also
            ' reports to tests(2) then leaves it at 1.
            If chkShowInstalledUps.Checked Then
                ' Installed rows open <i> inside the first cell, so the patch link and its status
                ' text are shown in italics.
                If OS = "Vista" And SPii < 1 And (InStr(1, SysRoot, "$NtUninstallKB943078$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB943078.log", vbTextCompare) > 1) Then
                    patchinfo = patchinfo & "<TR><TD valign=top><i><a href=""http://www.microsoft.com/technet/security/bulletin/MS07-066.mspx"" target=""_blank"">Vulnerability in Windows Kernel Could Allow Elevation of Privilege (943078): MS07-066</a> is installed</i></td><td valign=top>Vista</td><td valign=top>December&nbsp;12,2007</td></tr>"
                    tests(1) = 1
                End If


                'IE7 updates
                If (IE.StartsWith("7") And ((OS = "2003" And SPii <= 2) Or (OS = "XP" And SPii <= 2))) And (InStr(1, SysRoot, "$NtUninstallKB943460$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB943460.log", vbTextCompare) > 1) Then
                    ' Some installed rows read "is  installed" with two spaces. HTML collapses the
                    ' run, so the browser displays a single space.
                    patchinfo = patchinfo & "<TR><TD valign=top><i><a href=""http://www.microsoft.com/technet/security/bulletin/MS07-061.mspx"" target=""_blank"">Vulnerability in Windows URI Handling Could Allow Remote Code Execution (943460): MS07-061</a> is  installed</i></td><td valign=top>IE7, Windows XP, 2003</td><td valign=top>November&nbsp;13,2007</td></tr>"
                    tests(1) = 1
                End If
                If (OS = "2000" And SPii <= 4) Or (((OS = "2003" And SPii <= 2) Or (OS = "XP" And SPii <= 2) Or (OS = "Vista" And SPii < 1)) And (InStr(1, SysRoot, "$NtUninstallKB933729$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB933729.log", vbTextCompare) > 1)) Then
                    patchinfo = patchinfo & "<TR><TD valign=top><i><a href=""http://www.microsoft.com/technet/security/bulletin/MS07-058.mspx"" target=""_blank"">Vulnerability in RPC Could Allow Denial of Service (933729): MS07-058</a> is  installed</i></td><td valign=top>Windows XP, 2000, 2003, Vista</td><td valign=top>October&nbsp;9,2007</td></tr>"
                    tests(1) = 1
                End If
                ' This row and its missing counterpart share the same bounds and differ only in
                ' the negated marker test. When the bounds hold and installed rows are shown,
                ' exactly one of the two is added.
                If (OS = "2000" And SPii <= 4) And (InStr(1, SysRoot, "$NtUninstallKB938827$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB938827.log", vbTextCompare) > 1) Then
                    patchinfo = patchinfo & "<TR><TD valign=top><i><a href=""http://www.microsoft.com/technet/security/bulletin/MS07-051.mspx"" target=""_blank"">Vulnerability in Microsoft Agent Could Allow Remote Code Execution (938827): MS07-051</a> is installed</i></td><td valign=top>Windows XP, 2000, 2003</td><td valign=top>September&nbsp;12,2007</td></tr>"
                    tests(1) = 1
                End If
                ' Example: 2003 SP 1 with $NtUninstallKB938829$ anywhere in SysRoot adds this
                ' italic row and sets tests(1) to 1.
                If ((OS = "2000" And SPii <= 4) Or (OS = "2003" And SPii <= 1) Or (OS = "XP" And SPii <= 2)) And (InStr(1, SysRoot, "$NtUninstallKB938829$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB938829.log", vbTextCompare) > 1) Then
                    patchinfo = patchinfo & "<TR><TD valign=top><i><a href=""http://www.microsoft.com/technet/security/bulletin/ms07-046.mspx"" target=""_blank"">Vulnerability in GDI Could Allow Remote Code Execution (938829): MS07-046</a> is  installed</i></td><td valign=top>Windows XP, 2000, 2003</td><td valign=top>August&nbsp;14,2007</td></tr>"
                    tests(1) = 1
                End If
                If ((OS = "2000" And SPii <= 4) Or (OS = "2003" And SPii <= 2) Or (OS = "XP" And SPii <= 2)) And (InStr(1, SysRoot, "$NtUninstallKB935839$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB935839.log", vbTextCompare) > 1) Then
                    patchinfo = patchinfo & "<TR><TD valign=top><i><a href=""http://www.microsoft.com/technet/security/Bulletin/MS07-035.mspx"" target=""_blank"">Vulnerability in Win 32 API Could Allow Remote Code Execution (935839): MS07-035</a> is  installed</i></td><td valign=top>Windows XP, 2000, 2003</td><td valign=top>June&nbsp;12,2007</td></tr>"
                    tests(1) = 1
                End If
                If ((OS = "2000" And SPii <= 4) Or (OS = "2003" And SPii <= 2) Or (OS = "XP" And SPii <= 2) Or (OS = "Vista" And SPii < 1)) And (InStr(1, SysRoot, "$NtUninstallKB925902$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB925902.log", vbTextCompare) > 1) Then
                    patchinfo = patchinfo & "<TR><TD valign=top><i><a href=""http://www.microsoft.com/technet/security/Bulletin/ms07-017.mspx"" target=""_blank"">Vulnerabilities in GDI Could Allow Remote Code Execution (925902): MS07-017</a> is  installed</i></td><td valign=top>Windows XP, 2000, 2003, Vista</td><td valign=top>April&nbsp;3,2007</td></tr>"
                    tests(2) = 1
                End If
                If ((OS = "2000" And SPii <= 4) Or (OS = "2003" And SPii <= 2) Or (OS = "XP" And SPii <= 2) Or (OS = "Vista" And SPii < 1)) And (InStr(1, SysRoot, "$NtUninstallKB931261$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB931261.log", vbTextCompare) > 1) Then
                    patchinfo = patchinfo & "<TR><TD valign=top><i><a href=""http://www.microsoft.com/technet/security/Bulletin/ms07-019.mspx"" target=""_blank"">Vulnerabilities in Universal Plug and Play Could Allow Remote Code Execution (931261): MS07-019</a> is  installed</i></td><td valign=top>Windows XP, 2000, 2003, Vista</td><td valign=top>April&nbsp;10,2007</td></tr>"
                    tests(2) = 1
                End If
                If ((OS = "2000" And SPii <= 4) Or (OS = "2003" And SPii <= 2) Or (OS = "XP" And SPii <= 2)) And (InStr(1, SysRoot, "$NtUninstallKB932168$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB932168.log", vbTextCompare) > 1) Then
                    patchinfo = patchinfo & "<TR><TD valign=top><i><a href=""http://www.microsoft.com/technet/security/Bulletin/ms07-020.mspx"" target=""_blank"">Vulnerabilities in Microsoft Agent Could Allow Remote Code Execution (932168): MS07-020</a> is installed</i></td><td valign=top>Windows XP, 2000, 2003</td><td valign=top>April&nbsp;10,2007</td></tr>"
                    tests(2) = 1
                End If
                If ((OS = "2000" And SPii <= 4) Or (OS = "2003" And SPii <= 2) Or (OS = "XP" And SPii <= 2) Or (OS = "Vista" And SPii < 1)) And (InStr(1, SysRoot, "$NtUninstallKB930178$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB930178.log", vbTextCompare) > 1) Then
                    patchinfo = patchinfo & "<TR><TD valign=top><i><a href=""http://www.microsoft.com/technet/security/Bulletin/ms07-021.mspx"" target=""_blank"">Vulnerabilities in CSRSS Could Allow Remote Code Execution (930178): MS07-021</a> is installed</i></td><td valign=top>Windows XP, 2000, 2003, Vista</td><td valign=top>April&nbsp;10,2007</td></tr>"
                    tests(2) = 1
                End If
                If ((OS = "2000" And SPii <= 4) Or (OS = "2003" And SPii <= 1) Or (OS = "XP" And SPii <= 2)) And (InStr(1, SysRoot, "$NtUninstallKB918118$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB918118.log", vbTextCompare) > 1) Then
                    patchinfo = patchinfo & "<TR><TD valign=top><i><a href=""http://www.microsoft.com/technet/security/Bulletin/ms07-013.mspx"" target=""_blank"">Vulnerability in Microsoft RichEdit Could Allow Remote Code Execution (918118): MS07-013</a> is  installed</i></td><td valign=top>Windows XP, 2000, 2003</td><td valign=top>February&nbsp;13,2007</td></tr>"
                    tests(2) = 1
                End If
                If ((OS = "2000" And SPii <= 4) Or (OS = "2003" And SPii <= 1) Or (OS = "XP" And SPii <= 2)) And (InStr(1, SysRoot, "$NtUninstallKB926436$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB926436.log", vbTextCompare) > 1) Then
                    patchinfo = patchinfo & "<TR><TD valign=top><i><a href=""http://www.microsoft.com/technet/security/Bulletin/ms07-011.mspx"" target=""_blank"">Vulnerability in Microsoft OLE Dialog Could Allow Remote Code Execution (926436): MS07-011</a> is  installed</i></td><td valign=top>Windows XP, 2000, 2003</td><td valign=top>February&nbsp;13,2007</td></tr>"
                    tests(2) = 1
                End If
                If ((OS = "2003" And SPii <= 1) Or (OS = "XP" And SPii <= 2)) And (InStr(1, SysRoot, "$NtUninstallKB928255$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB928255.log", vbTextCompare) > 1) Then
                    patchinfo = patchinfo & "<TR><TD valign=top><i><a href=""http://www.microsoft.com/technet/security/bulletin/ms07-006.mspx"" target=""_blank"">Vulnerability in Windows Shell Could Allow Elevation of Privilege (928255): MS07-006</a> is  installed</i></td><td valign=top>Windows XP, 2003</td><td valign=top>February&nbsp;13,2007</td></tr>"
                    tests(1) = 1
                End If
                If ((OS = "2000" And SPii <= 4) Or (OS = "2003" And SPii <= 1) Or (OS = "XP" And SPii <= 2)) And (InStr(1, SysRoot, "$NtUninstallKB928843$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB928843.log", vbTextCompare) > 1) Then
                    patchinfo = patchinfo & "<TR><TD valign=top><i><a href=""http://www.microsoft.com/technet/security/Bulletin/ms07-008.mspx"" target=""_blank"">Vulnerability in HTML Help ActiveX Control Could Allow Remote Code Execution (928843): MS07-008</a> is  installed</i></td><td valign=top>Windows XP, 2000, 2003</td><td valign=top>February&nbsp;13,2007</td></tr>"
                    tests(2) = 1
                End If


                If ((OS = "2000" And SPii <= 4) Or (OS = "2003" And SPii <= 1) Or (OS = "XP" And SPii <= 2)) And (InStr(1, SysRoot, "$NtUninstallKB929969$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB929969.log", vbTextCompare) > 1) Then
                    patchinfo = patchinfo & "<TR><TD valign=top><i><a href=""http://www.microsoft.com/technet/security/Bulletin/MS07-004.mspx"" target=""_blank"">Vulnerability in Vector Markup Language Could Allow Remote Code Execution (929969): MS07-004</a> is  installed</i></td><td valign=top>Windows XP, 2000, 2003</td><td valign=top>January&nbsp;9,2007</td></tr>"
                    tests(2) = 1
                End If

                If ((OS = "2000" And SPii <= 4) Or (OS = "2003" And SPii <= 1) Or (OS = "XP" And SPii <= 2)) And (InStr(1, SysRoot, "$NtUninstallKB923689$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB923689.log", vbTextCompare) > 1) Then
                    patchinfo = patchinfo & "<TR><TD valign=top><i><a href=""http://www.microsoft.com/technet/security/Bulletin/MS06-078.mspx"" target=""_blank"">Vulnerability in Windows Media Format Could Allow Remote Code Execution (923689): MS06-078</a> is  installed</i></td><td valign=top>Windows XP, 2000, 2003</td><td valign=top>December&nbsp;12,2006</td></tr>"
                    tests(2) = 1
                End If

                If (OS = "2000" And SPii <= 4) And (InStr(1, SysRoot, "$NtUninstallKB926121$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB926121.log", vbTextCompare) > 1) Then
                    patchinfo = patchinfo & "<TR><TD valign=top><i><a href=""http://www.microsoft.com/technet/security/Bulletin/MS06-077.mspx"" target=""_blank"">Vulnerability in Remote Installation Service Could Allow Remote Code Execution (926121): MS06-077</a> is  installed</td><td valign=top>Windows 2000</i></td><td valign=top>December&nbsp;12,2006</td></tr>"
                    tests(1) = 1
                End If

                ' This row uses the same strict 2003 bound, SPii < 1, as its missing counterpart.
                ' 2003 SP 1 therefore gets neither row for KB926255.
                If ((OS = "2003" And SPii < 1) Or (OS = "XP" And SPii <= 2)) And (InStr(1, SysRoot, "$NtUninstallKB926255$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB926255.log", vbTextCompare) > 1) Then
                    patchinfo = patchinfo & "<TR><TD valign=top><i><a href=""http://www.microsoft.com/technet/security/Bulletin/MS06-075.mspx"" target=""_blank"">Vulnerability in Windows Could Allow Elevation of Privilege (926255): MS06-075</a> is  installed</i></td><td valign=top>Windows XP, 2003</td><td valign=top>December&nbsp;12,2006</td></tr>"
                    tests(1) = 1
                End If

                If ((OS = "2000" And SPii <= 4) Or (OS = "2003" And SPii <= 1) Or (OS = "XP" And SPii <= 2)) And (InStr(1, SysRoot, "$NtUninstallKB928088$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB928088.log", vbTextCompare) > 1) Then
                    patchinfo = patchinfo & "<TR><TD valign=top><i><a href=""http://www.microsoft.com/technet/security/Bulletin/MS06-071.mspx"" target=""_blank"">Vulnerability in Microsoft XML Core Services Could Allow Remote Code Execution (928088): MS06-071</a> is  installed</i></td><td valign=top>Windows XP, 2000, 2003</td><td valign=top>November&nbsp;14,2006</td></tr>"
                    tests(2) = 1
                End If
                If ((OS = "2000" And SPii <= 4) Or (OS = "2003" And SPii <= 1) Or (OS = "XP" And SPii <= 2)) And (InStr(1, SysRoot, "$NtUninstallKB920213$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB920213.log", vbTextCompare) > 1) Then
                    patchinfo = patchinfo & "<TR><TD valign=top><i><a href=""http://www.microsoft.com/technet/security/bulletin/MS06-068.mspx"" target=""_blank"">Vulnerability in Microsoft Agent Could Allow Remote Code Execution (920213): MS06-068</a> is  installed</i></td><td valign=top>Windows XP, 2000, 2003</td><td valign=top>November&nbsp;14,2006</td></tr>"
                    tests(2) = 1
                End If
                If ((OS = "2000" And SPii <= 4) Or (OS = "2003" And SPii <= 1) Or (OS = "XP" And SPii <= 2)) And (InStr(1, SysRoot, "$NtUninstallKB923414$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB923414.log", vbTextCompare) > 1) Then
                    patchinfo = patchinfo & "<TR><TD valign=top><i><a href=""http://www.microsoft.com/technet/security/bulletin/ms06-063.mspx"" target=""_blank"">Vulnerability in Server Service Could Allow Denial of Service (923414): MS06-063</a> is  installed</i></td><td valign=top>Windows XP, 2000, 2003</td><td valign=top>October&nbsp;10,2006</td></tr>"
                    tests(2) = 1
                End If
                If ((OS = "2000" And SPii <= 4) Or (OS = "2003" And SPii <= 1) Or (OS = "XP" And SPii <= 2)) And (InStr(1, SysRoot, "$NtUninstallKB924191$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB924191.log", vbTextCompare) > 1) Then
                    patchinfo = patchinfo & "<TR><TD valign=top><i><a href=""http://www.microsoft.com/technet/security/bulletin/ms06-061.mspx"" target=""_blank"">Vulnerabilities in Microsoft XML Core Services Could Allow Remote Code Execution (924191): MS06-061</a> is  installed</i></td><td valign=top>Windows XP, 2000, 2003</td><td valign=top>October&nbsp;10,2006</td></tr>"
                    tests(2) = 1
                End If
                If ((OS = "2000" And SPii <= 4) Or (OS = "2003" And SPii <= 1) Or (OS = "XP" And SPii <= 2)) And (InStr(1, SysRoot, "$NtUninstallKB923191$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB923191.log", vbTextCompare) > 1) Then
                    patchinfo = patchinfo & "<TR><TD valign=top><i><a href=""http://www.microsoft.com/technet/security/bulletin/ms06-057.mspx"" target=""_blank"">Vulnerability in Windows Explorer Could Allow Remote Execution (923191): MS06-057</a> is  installed</i></td><td valign=top>Windows XP, 2000, 2003</td><td valign=top>October&nbsp;10,2006</td></tr>"
                    tests(2) = 1
                End If
                If ((OS = "2000" And SPii <= 4) Or (OS = "2003" And SPii <= 1) Or (OS = "XP" And SPii <= 2)) And (InStr(1, SysRoot, "$NtUninstallKB925486$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB925486.log", vbTextCompare) > 1) Then
                    patchinfo = patchinfo & "<TR><TD valign=top><i><a href=""http://www.microsoft.com/technet/security/bulletin/MS06-055.mspx"" target=""_blank"">Vulnerability in Vector Markup Language Could Allow Remote Code Execution (925486): MS06-055</a> is installed</i></td><td valign=top>Windows XP, 2000, 2003</td><td valign=top>September&nbsp;26,2006</td></tr>"
                    tests(2) = 1
                End If
                If ((OS = "2000" And SPii <= 4) Or (OS = "2003" And SPii <= 1) Or (OS = "XP" And SPii <= 2)) And (InStr(1, SysRoot, "$NtUninstallKB919007$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB919007.log", vbTextCompare) > 1) Then
                    patchinfo = patchinfo & "<TR><TD valign=top><i><a href=""http://www.microsoft.com/technet/security/bulletin/ms06-052.mspx"" target=""_blank"">Vulnerability in Pragmatic General Multicast (PGM) Could Allow Remote Code Execution (919007): MS06-052</a> is installed</i></td><td valign=top>Windows XP, 2000, 2003</td><td valign=top>September&nbsp;12,2006</td></tr>"
                    tests(2) = 1
                End If
                If ((OS = "2000" And SPii <= 4) Or (OS = "2003" And SPii <= 1) Or (OS = "XP" And SPii <= 2)) And (InStr(1, SysRoot, "$NtUninstallKB921883$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB921883.log", vbTextCompare) > 1) Then
                    patchinfo = patchinfo & "<TR><TD valign=top><i><a href=""http://www.microsoft.com/technet/security/bulletin/ms06-040.mspx"" target=""_blank"">Vulnerability in Server Service Could Allow Remote Code Execution (921883): MS06-040</a> is installed</i></td><td valign=top>Windows XP, 2000, 2003</td><td valign=top>August&nbsp;8,2006</td></tr>"
                    tests(2) = 1
                End If
                If (OS = "2000" And SPii <= 4) And (InStr(1, SysRoot, "$NtUninstallKB917008$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB917008.log", vbTextCompare) > 1) Then
                    patchinfo = patchinfo & "<TR><TD valign=top><i><a href=""http://www.microsoft.com/technet/security/bulletin/ms06-044.mspx"" target=""_blank"">Vulnerability in Microsoft Management Console Could Allow Remote Code Execution (917008): MS06-044</a> is installed</i></td><td valign=top>Windows 2000</td><td valign=top>August&nbsp;8,2006</td></tr>"
                    tests(2) = 1
                End If
                If ((OS = "2000" And SPii <= 4) Or (OS = "2003" And SPii <= 1) Or (OS = "XP" And SPii <= 2)) And (InStr(1, SysRoot, "$NtUninstallKB922616$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB922616.log", vbTextCompare) > 1) Then
                    patchinfo = patchinfo & "<TR><TD valign=top><i><a href=""http://www.microsoft.com/technet/security/Bulletin/MS06-046.mspx"" target=""_blank"">Vulnerability in HTML Help Could Allow Remote Code Execution (922616): MS06-046</a> is installed</i></td><td valign=top>Windows XP, 2000, 2003</td><td valign=top>August&nbsp;8,2006</td></tr>"
                    tests(2) = 1
                End If
                If ((OS = "2000" And SPii <= 4) Or (OS = "2003" And SPii <= 1) Or (OS = "XP" And SPii <= 2)) And (InStr(1, SysRoot, "$NtUninstallKB917422$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB917422.log", vbTextCompare) > 1) Then
                    patchinfo = patchinfo & "<TR><TD valign=top><i><a href=""http://www.microsoft.com/technet/security/bulletin/ms06-051.mspx"" target=""_blank"">Vulnerability in Windows Kernel Could Result in Remote Code Execution (917422): MS06-051</a> is installed</i></td><td valign=top>Windows XP, 2000, 2003</td><td valign=top>August&nbsp;8,2006</td></tr>"
                    tests(2) = 1
                End If
                If ((OS = "2000" And SPii <= 4) Or (OS = "2003" And SPii <= 1) Or (OS = "XP" And SPii <= 2)) And (InStr(1, SysRoot, "$NtUninstallKB914388$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB914388.log", vbTextCompare) > 1) Then
                    patchinfo = patchinfo & "<TR><TD valign=top><i><a href=""http://www.microsoft.com/technet/security/Bulletin/MS06-036.mspx"" target=""_blank"">Vulnerability in DHCP Client Service Could Allow Remote Code Execution (914388): MS06-036</a> is installed</i></td><td valign=top>Windows XP, 2000, 2003</td><td valign=top>July&nbsp;11,2006</td></tr>"
                    tests(2) = 1
                End If
                If ((OS = "2000" And SPii <= 4) Or (OS = "2003" And SPii <= 1) Or (OS = "XP" And SPii <= 2)) And (InStr(1, SysRoot, "$NtUninstallKB917159$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB917159.log", vbTextCompare) > 1) Then
                    patchinfo = patchinfo & "<TR><TD valign=top><i><a href=""http://www.microsoft.com/technet/security/Bulletin/MS06-035.mspx"" target=""_blank"">Vulnerability in Server Service Could Allow Remote Code Execution (917159): MS06-035</a> is installed</i></td><td valign=top>Windows XP, 2000, 2003</td><td valign=top>July&nbsp;11,2006</td></tr>"
                    tests(2) = 1
                End If
                ' IISi comes from the same rounded parse used for the missing row. IIS "6.0" gives
                ' 6, and a KB917537 name in SysRoot then adds this italic row.
                If ((IISi = 5 Or IISi = 6) And ((OS = "2000" And SPii <= 4) Or (OS = "2003" And SPii <= 1) Or (OS = "XP" And SPii <= 2))) And (InStr(1, SysRoot, "$NtUninstallKB917537$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB917537.log", vbTextCompare) > 1) Then
                    patchinfo = patchinfo & "<TR><TD valign=top><i><a href=""http://www.microsoft.com/technet/security/Bulletin/MS06-034.mspx"" target=""_blank"">Vulnerability in Microsoft Internet Information Services using Active Server Pages Could Allow Remote Code Execution (917537): MS06-034 </a> is installed</i></td><td valign=top>Windows XP Pro, 2000, 2003 with IIS</td><td valign=top>July&nbsp;11,2006</td></tr>"
                    tests(2) = 1
                End If
                If ((OS = "2000" And SPii <= 4) Or (OS = "2003" And SPii <= 1) Or (OS = "XP" And SPii <= 2)) And (InStr(1, SysRoot, "$NtUninstallKB917953$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB917953.log", vbTextCompare) > 1) Then
                    patchinfo = patchinfo & "<TR><TD valign=top><i><a href=""http://www.microsoft.com/technet/security/Bulletin/MS06-032.mspx"" target=""_blank"">Vulnerability in TCP/IP Could Allow Remote Code Execution (917953): MS06-032 </a> is installed</i></td><td valign=top>Windows XP, 2000, 2003</td><td valign=top>June&nbsp;13,2006</td></tr>"
                    tests(2) = 1
                End If
                ' Only the $NtUninstall name is searched, as in the missing row. A SysRoot that
                ' shows only the .log name gets the missing row, not this one.
                If (OS = "2000" And SPii <= 4) And (InStr(1, SysRoot, "$NtUninstallKB917736$", vbTextCompare) > 1) Then
                    patchinfo = patchinfo & "<TR><TD valign=top><i><a href=""http://www.microsoft.com/technet/security/Bulletin/MS06-031.mspx"" target=""_blank"">Vulnerability in RPC Mutual Authentication Could Allow Spoofing (917736): MS06-031 </a> is installed</i></td><td valign=top>Windows 2000</td><td valign=top>June&nbsp;13,2006</td></tr>"
                    tests(2) = 1
                End If
                If ((OS = "2000" And SPii <= 4) Or (OS = "2003" And SPii <= 1) Or (OS = "XP" And SPii <= 2)) And (InStr(1, SysRoot, "$NtUninstallKB914389$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB914389.log", vbTextCompare) > 1) Then
                    patchinfo = patchinfo & "<TR><TD valign=top><i><a href=""http://www.microsoft.com/technet/security/Bulletin/MS06-030.mspx"" target=""_blank"">Vulnerability in Server Message Block Could Allow Elevation of Privilege (914389): MS06-030 </a> is installed</i></td><td valign=top>Windows XP, 2000, 2003</td><td valign=top>June&nbsp;13,2006</td></tr>"
                    tests(2) = 1
                End If
                If ((OS = "2000" And SPii <= 4) Or (OS = "2003" And SPii <= 1) Or (OS = "XP" And SPii <= 2)) And (InStr(1, SysRoot, "$NtUninstallKB911280$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB911280.log", vbTextCompare) > 1) Then
                    patchinfo = patchinfo & "<TR><TD valign=top><i><a href=""http://www.microsoft.com/technet/security/Bulletin/MS06-025.mspx"" target=""_blank"">Vulnerability in Routing and Remote Access Could Allow Remote Code Execution (911280): MS06-025</a> is installed</i></td><td valign=top>Windows XP, 2000, 2003</td><td valign=top>June&nbsp;13,2006</td></tr>"
                    tests(2) = 1
                End If
                ' The IE 6 gate works as in the missing row. IE "7.0" gives IIe 7, and no
                ' installed row for KB918439 appears even if its marker is present.
                If (IIe = 6 And ((OS = "2003" And SPii <= 1) Or (OS = "XP" And SPii <= 2))) And (InStr(1, SysRoot, "$NtUninstallKB918439$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB918439.log", vbTextCompare) > 1) Then
                    patchinfo = patchinfo & "<TR><TD valign=top><i><a href=""http://www.microsoft.com/technet/security/Bulletin/MS06-022.mspx"" target=""_blank"">Vulnerability in ART Image Rendering Could Allow Remote Code Execution (918439): MS06-022 </a> is installed</i></td><td valign=top>Windows XP, 2003 (windows 2000 only with IE6)</td><td valign=top>June&nbsp;13,2006</td></tr>"
                    tests(2) = 1
                End If
                If (IIe = 6 And ((OS = "2003" And SPii <= 1) Or (OS = "XP" And SPii <= 2))) And (InStr(1, SysRoot, "$NtUninstallKB916281$", vbTextCompare) > 1 Or InStr(1, SysRoot, "\KB916281.log", vbTextCompare) > 1) Then
                    patchinfo = patchinfo & "<TR><TD valign=top><i><a href=""http://www.microsoft.com/technet/security/Bulletin/MS06-021.mspx"" target=""_blank"">Cumulative Security Update for Internet Explorer (916281): MS06-021 </a> is installed</i></td><td valign=top>Windows XP, 2000, 2003 with IE6</td><td valign=top>June&nbsp;13,2006</td></tr>"
                    tests(2) = 1
                End If
            End If

        End If
#End Region

        ' The table is closed whether or not any rows were added. The result is a String held in
        ' an Object.
        patchinfo = patchinfo & "</table>"
        ' Each call rebuilds the table from its header string, so two calls give independent
        ' tables. OS and IIS, however, keep the values rewritten during the earlier call.
        Return patchinfo
    End Function
#End Region


End Class
