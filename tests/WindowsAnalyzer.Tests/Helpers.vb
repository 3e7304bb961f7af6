Imports System.IO
Imports System.Reflection

''' <summary>
''' Closes the modal windows that a test reaches and keeps what the message boxes said. A Save
''' dialog gets SaveAs typed in; other dialogs are answered OK as they stand.
''' </summary>
Public Class Dialogs
    Implements IDisposable

    Public Said As String = ""
    Public SaveAs As String
    Private WithEvents ticker As New Timer With {.Interval = 100}

    Sub New()
        ticker.Start()
    End Sub

    Private Sub ticker_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles ticker.Tick
        For Each f As Form In New ArrayList(Application.OpenForms)
            If f.Modal Then
                Dim text As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                If text IsNot Nothing Then Said &= text.GetValue(f) & vbLf
                If f.Text = "Save As" Then
                    For Each c As Control In f.Controls
                        If TypeOf c Is ComboBox AndAlso InStr(c.Text, ".html") > 0 Then Said &= c.Text & vbLf : c.Text = SaveAs
                    Next
                    For Each c As Control In f.Controls
                        If c.Text = "Save" Then CType(c, Button).PerformClick()
                    Next
                Else
                    f.DialogResult = DialogResult.OK
                End If
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ticker.Stop()
        ticker.Dispose()
    End Sub
End Class

Public Module Helpers
    Public ReadOnly DumpText As String = File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "dumps", "srv01.txt"))

    ''' <summary>A click as the control raises it; PerformClick needs a shown form.</summary>
    Public Sub Press(ByVal control As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(control, New Object() {EventArgs.Empty})
    End Sub

    ''' <summary>The rows of a grid, without the new row it may offer for typing.</summary>
    Public Function Filled(ByVal grid As DataGridView) As Integer
        Return grid.Rows.Count - IIf(grid.AllowUserToAddRows, 1, 0)
    End Function

    Public Function Field(ByVal form As Form, ByVal name As String) As Object
        Return GetType(Windows_Analyzer.frmMain).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form)
    End Function

    ''' <summary>A new folder holding the given dumps, name by name.</summary>
    Public Function DumpFolder(ByVal ParamArray namesAndTexts() As String) As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(folder)
        For n = 0 To UBound(namesAndTexts) Step 2
            File.WriteAllText(Path.Combine(folder, namesAndTexts(n)), namesAndTexts(n + 1))
        Next
        Return folder
    End Function

    ''' <summary>A form as cmdStart finds it after Browse: a computer type chosen, the dump named.</summary>
    Public Function FormFor(ByVal dump As String) As Windows_Analyzer.frmMain
        Dim form As New Windows_Analyzer.frmMain()
        form.cboCompType.SelectedIndex = 10
        form.txtFileName.Text = Path.Combine(DumpFolder("dump.txt", dump), "dump.txt")
        Return form
    End Function

    ''' <summary>Analyzes one dump through cmdStart and gives back the form.</summary>
    Public Function Analyzed(ByVal dump As String, Optional ByVal ports As Boolean = False) As Windows_Analyzer.frmMain
        Dim form = FormFor(dump)
        form.chkPorts.Checked = ports
        Using New Dialogs()
            Press(form.cmdStart)
        End Using
        Return form
    End Function

    ''' <summary>The dump with one part's lines replaced, or the part left out when body is "".</summary>
    Public Function WithPart(ByVal dump As String, ByVal name As String, ByVal body As String) As String
        Dim start As Integer = InStr(dump, "*** " & name & " ***" & vbCrLf)
        Dim finish As Integer = InStr(start + 1, dump, vbCrLf & "*** ") + 2
        If finish = 2 Then finish = Len(dump) + 1
        If body = "" Then Return Left(dump, start - 1) & Mid(dump, finish)
        Return Left(dump, start - 1) & "*** " & name & " ***" & vbCrLf & body & vbCrLf & Mid(dump, finish)
    End Function
End Module
