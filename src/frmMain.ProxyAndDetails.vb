' Supplies helper routines for the main form: reading the host and port of the machine's default
' web proxy, producing a Base64 SHA-1 digest of a string, and mapping numeric check identifiers to
' explanation text. The two proxy routines look up the proxy independently, and each falls back to
' an empty string when the lookup fails. The details text is returned wrapped in italic tags, and
' some entries carry their own list, break and anchor markup, so callers are expected to render it
' as HTML.
Imports System.Security.Cryptography
Imports System.Text
Imports System.IO

Imports System.Runtime.InteropServices
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Imports System.Runtime.CompilerServices
Imports Microsoft.Win32
Imports System.Management
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Gets the proxy server name from the computer, if necessary
    ''' </summary>
    Public Function GetProxyServerName() As String
        Try
            ' Reads the system default proxy on every call rather than caching it; when no proxy
            ' address is configured, Address is Nothing and reading Host throws, which the Catch
            ' below absorbs.
            Return WebProxy.GetDefaultProxy().Address.Host
        Catch
            ' Any failure yields an empty string, so a caller cannot tell an unconfigured proxy
            ' from a lookup error.
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Gets the proxy server port from the computer, if necessary
    ''' </summary>
    Public Function GetProxyServerPort() As String
        Try
            ' Port is an Integer that is implicitly converted to its decimal text, so 8080 becomes
            ' "8080"; the same empty-string fallback applies when no proxy address exists.
            Return WebProxy.GetDefaultProxy().Address.Port
        Catch
            Return ""
        End Try

    End Function


    ''' <summary>
    ''' Returns the SHA-1 digest of the text's UTF-16 little-endian bytes, Base64 encoded. Each
    ''' character contributes two bytes, so "ab" hashes four bytes, and the 20-byte digest always
    ''' encodes to 28 characters ending in a single '=' pad. Equal inputs give equal outputs, so
    ''' results can be compared directly.
    ''' </summary>
    Private Function hash(ByVal SourceText As String) As String
        'Create an encoding object to ensure the encoding standard for the source text
        Dim Ue As New UnicodeEncoding()
        'Retrieve a byte array based on the source text
        Dim ByteSourceText() As Byte = Ue.GetBytes(SourceText)
        'Instantiate a SHA1 Provider object
        Dim Sha1 As New SHA1CryptoServiceProvider()
        'Compute the hash value from the source
        Dim ByteHash() As Byte = Sha1.ComputeHash(ByteSourceText)
        'And convert it to String format for return
        Return Convert.ToBase64String(ByteHash)
    End Function
    ''' <summary>
    ''' Returns a "popup details" style string based on Check Number
    ''' </summary>
    Public Function showDetails(ByVal checkNumber As Long)
        ' Holds the plain sentence chosen below before the italic wrapping is added.
        Dim details As String
        If IsNumeric(checkNumber) Then
            ' Numbers 1 through 12 each select a fixed sentence; any other value, including zero
            ' or a negative, falls through to Case Else.
            Select Case checkNumber
                Case 1
                    details = "The FAT file system does not provide the security benefits of the NT File System.  File permissions, and other critical security features are not available."
                Case 2
                    details = "The NT file system provides more security features than FAT, and as a result is the preferred file system for Windows NT, 2000, XP, 2003, and Vista."
                Case 3
                    details = "Changes to boot.ini can allow attackers to prevent legitimate users from using the server.  This presents a significant risk to availability.  In addition, changes to boot.ini could also allow a boot to an insecure OS, which could be used to disclose passwords through the SAM file, and present other risks to confidentiality."
                Case 4
                    details = "The autoexec.bat file can be modified by anyone.  This file runs at startup in versions of windows prior to Windows 2000.  In versions 2000, XP, 2003, and Vista, Windows will only use this file to set environment variables if it is parsed at logon.  While this may seem benign, an attacker could change powerful variables such as the PATH variable to compromise a system through the autoexec.bat file."
                Case 5
                    ' Two break tags separate the closing note, which only renders as a line gap
                    ' when the caller displays the result as HTML.
                    details = "The autoexec.bat file is parsed at windows login.  This file runs at startup in versions of windows prior to Windows 2000.  In versions 2000, XP, 2003, and Vista, Windows will only use this file to set environment variables.  While this may seem benign, an attacker could change powerful variables such as the PATH variable to compromise a system through the autoexec.bat file.  <BR><BR>Please note that this is usually only a problem if file permissions on the file are set correctly."
                Case 6
                    details = "Full Privilege auditing logs the following:<ul><li>Bypass traverse checking<li>Debug programs<li>Create a token object<li>Replace process level token<li>Generate security audits<li>Back up files and directories<li>Restore files and directories</ul>Since enabling full-privilege auditing causes large log files during backups and restores, it should usually be disabled.<BR><a href=&quot;http://technet2.microsoft.com/WindowsServer/en/library/ee2f85ac-e3fb-4a24-b133-8c7fdfc5cee81033.mspx?mfr=true&quot; target=&quot;_blank&quot;>more information...</a>"
                Case 7
                    details = "The hidden IPC share allows access to a listing of all accounts on the system.  If null sessions are allowed, a password may not be required. The IPC share usually shouldn\'t be disabled since it\'s used for many remote accesses such as named pipes, viewing event logs remotely, multi-domain environments with one-way trusts, and by SMS. Make sure that anonymous access is restricted."
                Case 8
                    details = "Determines which users are allowed to connect over the network to the computer."
                Case 9
                    details = "Allow a process to authenticate as a user and thus gain access to the same resources as a user. Only low-level authentication services should require this service.The potential access is not limited to what is associated with the user by default, because the calling process may request that arbitrary additional accesses be put in the access token. Of even more concern is that the calling process can build an anonymous token that can provide any and all accesses. Additionally, the anonymous token does not provide a primary identity for tracking events in the audit log.The LocalSystem account uses this privilege by default."
                Case 10
                    details = "Allows the user to pass through folders to which the user otherwise has no access while navigating an object path in any Microsoft Windows file system or in the Registry. This privilege does not allow the user to list the contents of a folder; it allows the user only to traverse its directories."
                Case 11
                    details = "Allows a process to keep data in physical memory, which prevents the system from paging data to virtual memory on disk. Assigning this privilege can result in significant degradation of system performance."
                Case 12
                    details = "Allows a user to run Microsoft Windows NT and Windows 2000 performance monitoring tools to monitor the performance of nonsystem processes."

                Case Else
                    ' Unknown numbers echo the value so the missing entry can be identified; 13
                    ' produces "Details are not yet available. (13)".
                    details = "Details are not yet available. (" & CStr(checkNumber) & ")"
            End Select
        Else
            details = "Details are not yet available."
        End If

        ' No return type is declared, so the String comes back typed as Object; for 13 the result
        ' is "<i>Details are not yet available. (13)</i>".
        Return "<i>" & details & "</i>"

    End Function

End Class
