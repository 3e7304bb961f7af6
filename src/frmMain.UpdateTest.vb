Option Strict Off
Option Explicit On
Partial Public Class frmMain
	Inherits System.Windows.Forms.Form

	Private Sub UpdateTest(ByVal sysInfo As String, ByVal sysRoot As String, ByVal KB As String, ByVal MS As String, ByVal instdate As String, ByVal Desc As String, ByRef positive As String, ByRef negative As String, ByRef OS As String, ByRef OSSP As Integer, ByRef IEnum As Integer, ByRef IISnum As Integer, Optional ByVal IIS As Integer = -1, Optional ByVal IE As Integer = -1, Optional ByVal NT As Integer = -1, Optional ByVal W2K As Integer = -1, Optional ByVal W2K3 As Integer = -1, Optional ByVal XP As Integer = -1, Optional ByVal Vista As Integer = -1)
		'-----------------------------------------------------
		'This function takes the users system info and tests to see if they have the
		'specified hotfix installed, which is then updated.  This would cause MANY lines
		'of code if it were all here, so it was moved to a separate function.
		'-----------------------------------------------------
		'
		'   INPUTS:     sysInfo     Listing of hotfixes
		'               sysRoot     Listing of hotfixes from the windows root
		'               KB          KB number of hotfix of current test
		'               MS          MS number of Microsoft security flaw (ex:  MS01-023)
		'               instdate    Installation date of the hotfix
		'               Desc        Description of security flaw
		'               positive    String containing data check for (see criteria.dll)
		'               negative    String containing data check for (see criteria.dll)
		'               OS          Operating System
		'               OSSP        Operating System Service Pack
		'               IEnum       IE version
		'               IISnum      IIS version
		'               IIS         Service pack for IIS checks against - Optional
		'               IE          Version of IE to check against - Optional
		'               NT          Service pack for NT checks against - Optional
		'               W2K         Service pack for W2K checks against - Optional
		'               W2K3        Service pack for W2K3 checks against - Optional
		'               XP          Service pack for WinXp checks against - Optional
		'               Vista       Service pack for Vista checks against - Optional
		'
		'-----------------------------------------------------
		' Remove any extra spaces in KB and MS variables
		KB = Trim(KB)
		' KB and MS go into search patterns and links, so stray spaces would stop matches.
		MS = Trim(MS)
		Debug.Write(sysInfo)
		' Check if the test is the same Service Pack, IE version, and the correct OS
		If IISnum >= IIS Or IIS = -1 Then
			' IE must match exactly, unlike the service packs, which are upper bounds.
			If IEnum = IE Or IE = -1 Then
				' Check if the patch is installed
				If (OS = "2003" And OSSP <= W2K3) Or (OS = "2000" And OSSP <= W2K) Or (OS = "XP" And OSSP <= XP) Or (OS = "NT 4.0" And OSSP <= NT) Or (OS = "Vista" And OSSP <= Vista) Then
					' Any one of four traces counts as installed: a "KB" or "Q" entry in sysInfo,
					' or an uninstall folder or ".log" file for the KB number in sysRoot.
					If InStr(1, sysInfo, "KB" & KB, CompareMethod.Text) > 0 Or InStr(1, sysInfo, "Q" & KB, CompareMethod.Text) > 0 Or InStr(1, sysRoot, "$NtUninstallKB" & KB & "$", CompareMethod.Text) > 0 Or InStr(1, sysRoot, "\KB" & KB & ".log", CompareMethod.Text) > 0 Then
						positive = positive & "<TR><TD valign=top><i><a href=""http://www.microsoft.com/technet/security/bulletin/MS" & MS & ".mspx"" target=""_blank"">" & Desc & " (" & KB & "): MS" & MS & "</a></i></td><td valign=top><i>"
						' IE is shown only when above 0, but service packs are shown from 0 up,
						' because SP0 is valid and is later shown as "Gold".
						If IE > 0 Then
							positive = positive & "IE" & CStr(IE) & ", "
						End If
						' Comment the line below out if not using showX.dll
						positive = positive & "Windows "
						If XP >= 0 Then
							positive = positive & "XP SP" & CStr(XP) & ", "
						End If
						If W2K >= 0 Then
							positive = positive & "2000 SP" & CStr(W2K) & ", "
						End If
						If W2K3 >= 0 Then
							positive = positive & "2003 SP" & CStr(W2K3) & ", "
						End If
						If Vista >= 0 Then
							positive = positive & "Vista SP" & CStr(Vista) & ", "
						End If
						If NT >= 0 Then
							positive = positive & "NT4.0 SP" & CStr(NT) & ", "
						End If
						' This drops the trailing ", " that the last appended version leaves
						' behind.
						positive = Mid(positive, 1, Len(positive) - 2)
						' Spaces in the date become &nbsp; so the date cell does not wrap.
						positive = positive & "</i></td><td valign=top><i>" & Replace(instdate, " ", "&nbsp;") & "</i></td><td>Installed</td></tr>"
					Else
						' Missing rows are not italic and add "is not installed" after the link.
						negative = negative & "<TR><TD valign=top><a href=""http://www.microsoft.com/technet/security/bulletin/MS" & MS & ".mspx"" target=""_blank"">" & Desc & " (" & KB & "): MS" & MS & "</a> is not installed</td><td valign=top>"
						If IE > 0 Then
							negative = negative & "IE" & CStr(IE) & ", "
						End If
						' Comment the line below out if not using showX.dll
						negative = negative & "Windows "
						If XP >= 0 Then
							negative = negative & "XP SP" & CStr(XP) & ", "
						End If
						If W2K >= 0 Then
							negative = negative & "2000 SP" & CStr(W2K) & ", "
						End If
						If W2K3 >= 0 Then
							negative = negative & "2003 SP" & CStr(W2K3) & ", "
						End If
						If Vista >= 0 Then
							negative = negative & "Vista SP" & CStr(Vista) & ", "
						End If
						If NT >= 0 Then
							negative = negative & "NT4.0 SP" & CStr(NT) & ", "
						End If
						negative = Mid(negative, 1, Len(negative) - 2)
						negative = negative & "</td><td valign=top>" & Replace(instdate, " ", "&nbsp;") & "</td><td>Not Installed</td></tr>"
					End If
				End If
			End If
		End If
		' This runs on the whole accumulated string on every call, even when no row was added, so
		' "XP SP0" becomes "XP Gold".
		positive = Replace(positive, "SP0", "Gold")
		negative = Replace(negative, "SP0", "Gold")
	End Sub
End Class
