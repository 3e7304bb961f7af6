' Reads values out of a registry dump that is held as one string and written as regedit export
' text, with "[HKEY...]" section headers and name=value lines. regkey cuts out the body of one
' key's section. iterateReg steps through the brace-named subkeys of a key one at a time. RegValue
' reads a single value from a section body and decodes dword and hex(7) data. All three share the
' form's memoryError flag, so only the first exception shows a message box.
Imports System
Imports System.Security.Principal
Imports System.Management
Imports Microsoft.Win32
Imports System.Runtime.InteropServices

'Randomized helper functions, that don't seem to fit elsewhere
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The header only matches with a CRLF before it, so a key on the very first line of contents
    ''' is not found and gives "". A match returns the text up to the next "[HKEY" header, or to the
    ''' end of contents; an exception returns Nothing.
    ''' </summary>
    Public Function regkey(key, contents)
        Dim spot As Integer, temp As String

        Try
            spot = InStr(1, LCase(contents), vbCrLf & "[" & LCase(key) & "]" & vbCrLf)

            If spot > 0 Then
                ' spot is the 1-based position of the CRLF before "[", so adding the header's
                ' length lands on the first character of the body.
                temp = Mid(contents, spot + Len(vbCrLf & "[" & LCase(key) & "]" & vbCrLf))
                If InStr(1, UCase(temp), vbCrLf & "[HKEY") > 0 Then
                    ' InStr is 1-based, so subtracting 1 gives the number of characters before the
                    ' next header for the 0-based Substring.
                    temp = temp.Substring(0, InStr(1, UCase(temp), vbCrLf & "[HKEY") - 1)
                End If
                spot = 0
                regkey = temp
                temp = Nothing
            Else
                spot = 0
                temp = Nothing
                regkey = ""
            End If
        Catch ex As Exception
            regkey = Nothing
            temp = Nothing
            spot = 0
            key = Nothing
            If memoryError = False Then MsgBox(ex.Message & "Ran out of memory while processing registry." & vbCrLf & vbCrLf & "Please make sure that you are using the latest windows configuration dump script.  Versions 18 and higher use a compacted registry dump, which should avoid this problem." & vbCrLf & vbCrLf & "I will continue to process; some results may be incomplete -- but no results will be inaccurate", MsgBoxStyle.Exclamation, "Out of Memory - Check Windows Dump Version")
            memoryError = True
        End Try
    End Function
    ''' <summary>
    ''' Returns the brace-enclosed name of the first subkey when lastkey is empty, or of the subkey
    ''' after lastkey's header. For headers [k\{a}] then [k\{b}], passing "" gives "a", "a" gives
    ''' "b" and "b" gives "", so callers loop until "".
    ''' </summary>
    Public Function iterateReg(key, lastkey, contents)
        Dim spot As Integer, temp As String
        Try
            key = LCase(key)
            lastkey = LCase(lastkey)

            If lastkey = "" Then
                spot = 0
                If Len(contents) > 3 Then spot = InStr(1, LCase(contents), vbCrLf & "[" & LCase(key) & "\{")
                If spot < 1 Then Return ""
            Else
                ' lastkey must match a whole header, closing "}]" and CRLF included, or iteration
                ' stops.
                If InStr(1, LCase(contents), vbCrLf & "[" & LCase(key) & "\{" & lastkey & "}]" & vbCrLf) > 0 Then
                    spot = InStr(1, LCase(contents), vbCrLf & "[" & LCase(key) & "\{" & lastkey & "}]" & vbCrLf) + Len(vbCrLf & "[" & LCase(key) & "\{" & lastkey & "}]" & vbCrLf)
                    spot = InStr(spot, LCase(contents), vbCrLf & "[" & LCase(key) & "\{")
                    If spot < 1 Then Return ""
                Else
                    Return ""
                End If
            End If

            ' temp starts after the opening brace and is not lowercased, so the name keeps the
            ' dump's case.
            temp = Mid(contents, spot + Len(vbCrLf & "[" & LCase(key) & "\{"))


            If InStr(1, temp, "}]" & vbCrLf) > 0 Then
                iterateReg = temp.Substring(0, InStr(1, temp, "}]" & vbCrLf) - 1)
            Else
                iterateReg = ""
            End If
        Catch ex As Exception
            iterateReg = ""
            temp = Nothing
            spot = 0
            If memoryError = False Then MsgBox(ex.Message & "Ran out of memory while processing registry." & vbCrLf & vbCrLf & "Please make sure that you are using the latest windows configuration dump script.  Versions 18 and higher use a compacted registry dump, which should avoid this problem." & vbCrLf & vbCrLf & "I will continue to process; some results may be incomplete -- but no results will be inaccurate", MsgBoxStyle.Exclamation, "Out of Memory - Check Windows Dump Version")
            memoryError = True
            key = ""
        End Try
    End Function

    ''' <summary>
    ''' Matches key anywhere in temp without case and skips the key and two more characters.
    ''' Positions are Short, so a match past 32767 overflows into the Catch and returns "".
    ''' </summary>
    Public Function RegValue(ByVal [key] As Object, ByVal [temp] As Object) As Object
        Dim spot As Short, tvalues As String, i As String, lastToken As Object = ""

        Dim output As String, ipspot As Short, x As Short, j As Object()
        Try
            tvalues = ""
            output = ""
            i = ""

            spot = InStr(1, LCase(temp), LCase(key))

            If spot > 0 Then
                tvalues = Mid(temp, spot + Len(key) + 2)
                ' The length passed to Substring equals the CR's 1-based position, so output keeps
                ' the CR and a continued line ends in "\" and vbCr.
                If InStr(1, tvalues, vbCrLf) <> 0 Then output = tvalues.Substring(0, InStr(1, tvalues, vbCrLf))

                x = 1
                While x < 100 And output.Substring(Len(output) - 2) = "\" & vbCr
                    ' x counts the LF characters skipped so far, which output does not hold, so
                    ' this position is the first character after the last LF read. The loop joins
                    ' at most 99 continuation lines.
                    i = Mid(tvalues, x + 1 + Len(output))
                    output = output & i.Substring(0, InStr(1, i, vbCrLf))
                    x = x + 1
                End While

                tvalues = Replace(output, "\" & vbCr, "")
            End If

            If Len(tvalues) > 6 Then
                If tvalues.Substring(0, 6) = "dword:" Then
                    Try
                        ' "dword:0000000a" becomes 10. If the conversion fails, the digits are
                        ' kept as "0x..." text.
                        tvalues = CInt("&H" & Trim(Replace(Mid(tvalues, 7, 8), vbCrLf, "")))
                    Catch
                        tvalues = "0x" & Trim(Replace(Mid(tvalues, 7, 8), vbCrLf, ""))
                    End Try
                End If
            End If
            If Len(tvalues) > 7 Then
                ' In hex(7) data, non-"00" bytes become characters and every "00" after another
                ' "00" adds "<BR>". For "41,00,00,00,42,00,00,00,00,00" this builds
                ' "A<BR><BR>B<BR><BR><BR><BR>". Collapsing gives "A<BR>B<BR>", and trimming the
                ' end gives "A<BR>B".
                If tvalues.Substring(0, 7) = "hex(7):" Then
                    tvalues = Replace(tvalues, "\", "")
                    tvalues = Mid(tvalues, 8)

                    If InStr(1, tvalues, ",00,") > 0 Then
                        j = Split(Trim(tvalues), ",")
                        tvalues = ""
                        For ipspot = LBound(j) To UBound(j)
                            ' Line breaks left by continuation lines are removed, so each token is
                            ' a bare byte pair.
                            j(ipspot) = Trim((Replace(Replace(Replace(j(ipspot), vbCrLf, ""), vbLf, ""), vbCr, "")))

                            If Trim(j(ipspot)) <> vbCrLf And Trim(j(ipspot)) <> "00" And Trim(j(ipspot)) <> "" And Len(Trim(j(ipspot))) > 1 Then
                                tvalues = tvalues & Chr(CInt("&H" & Trim(j(ipspot))))
                            Else
                                If lastToken = "00" And Trim(j(ipspot)) = "00" Then tvalues = tvalues & "<BR>"

                            End If
                            lastToken = Trim(j(ipspot))
                        Next
                        While InStr(1, tvalues, "<BR><BR>") <> 0
                            tvalues = Replace(tvalues, "<BR><BR>", "<BR>")
                        End While
                        If Len(tvalues) > 4 Then
                            ' Trailing "<BR>" markers are cut, and the loop stops once fewer than
                            ' four characters remain.
                            Do While Trim(tvalues).Substring(Len(Trim(tvalues)) - 4) = "<BR>"

                                tvalues = tvalues.Substring(0, Len(tvalues) - 4)
                                If Len(tvalues) < 4 Then Exit Do

                            Loop

                        End If
                    End If
                End If
            End If

            ipspot = 0
            j = Nothing
            Return Trim(tvalues)
        Catch ex As Exception

            ' Any failure returns "", so callers get an empty value rather than an exception.
            temp = ""
            RegValue = ""
            tvalues = ""
            ipspot = 0

            If memoryError = False Then MsgBox(ex.Message & "Ran out of memory while processing registry." & vbCrLf & vbCrLf & "Please make sure that you are using the latest windows configuration dump script.  Versions 18 and higher use a compacted registry dump, which should avoid this problem." & vbCrLf & vbCrLf & "I will continue to process; some results may be incomplete -- but no results will be inaccurate", MsgBoxStyle.Exclamation, "Out of Memory - Check Windows Dump Version")
            memoryError = True
        End Try
    End Function


End Class
