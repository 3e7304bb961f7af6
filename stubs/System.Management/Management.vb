' STAND-IN for the framework's System.Management (WMI), built only where the build is not on
' Windows: Mono's ManagementObjectSearcher.Get throws NotImplementedException, so frmMain_Load
' could not run. It holds just the members frmMain calls and answers the two WMI classes it
' asks for from this machine: Win32_OperatingSystem (SerialNumber) and Win32_ComputerSystem
' (Domain, UserName). Any other class gives an empty collection.
Imports System.Collections
Imports System.Collections.Generic

Namespace System.Management

    ''' <summary>
    ''' An unknown property name gives Nothing in this stub, whereas System.Management throws a
    ''' ManagementException for it.
    ''' </summary>
    Public Class ManagementScope
        Public Path As String

        Public Sub New(ByVal path As String)
            Me.Path = path
        End Sub
    End Class

    Public Class SelectQuery
        Public QueryString As String

        Public Sub New(ByVal queryString As String)
            Me.QueryString = queryString
        End Sub
    End Class

    Public Class ManagementObject
        Implements IDisposable

        Private ReadOnly values As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

        Default Public Property Item(ByVal propertyName As String) As Object
            Get
                If values.ContainsKey(propertyName) Then Return values(propertyName)
                Return Nothing
            End Get
            Set(ByVal value As Object)
                values(propertyName) = value
            End Set
        End Property

        Public Sub Dispose() Implements IDisposable.Dispose
            values.Clear()
        End Sub
    End Class

    Public Class ManagementObjectCollection
        Implements IEnumerable, IDisposable

        Private ReadOnly objects As New List(Of ManagementObject)

        Friend Sub Add(ByVal obj As ManagementObject)
            objects.Add(obj)
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return objects.GetEnumerator()
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            objects.Clear()
        End Sub
    End Class

    Public Class ManagementObjectSearcher
        Implements IDisposable

        Private ReadOnly query As String

        Public Sub New(ByVal queryString As String)
            query = queryString
        End Sub

        Public Sub New(ByVal scope As ManagementScope, ByVal query As SelectQuery)
            ' The scope is ignored here, whereas the real searcher runs the query in that WMI
            ' namespace.
            Me.query = query.QueryString
        End Sub

        Public Function [Get]() As ManagementObjectCollection
            Dim result As New ManagementObjectCollection
            Dim words() As String = query.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            Dim wmiClass As String = ""
            For n As Integer = 0 To words.Length - 2
                ' Only the word after FROM is used, so the selected properties and any WHERE
                ' clause are ignored, unlike WMI, which applies them.
                If String.Compare(words(n), "FROM", True) = 0 Then wmiClass = words(n + 1)
            Next
            Dim obj As New ManagementObject
            Select Case wmiClass.ToLowerInvariant()
                Case "win32_operatingsystem"
                    If IO.File.Exists("/etc/machine-id") Then
                        obj("SerialNumber") = IO.File.ReadAllText("/etc/machine-id").Trim()
                    Else
                        obj("SerialNumber") = Environment.MachineName
                    End If
                    result.Add(obj)
                Case "win32_computersystem"
                    obj("Domain") = Environment.UserDomainName
                    obj("UserName") = Environment.UserDomainName & "\" & Environment.UserName
                    result.Add(obj)
            End Select
            Return result
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

End Namespace
