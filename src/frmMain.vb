' Declares the designer half of the main window. It sets up grid columns for per-computer audit
' results: audit policy categories, idle, guest and admin accounts, antivirus, Java, LM hash, last
' user and automatic updates. It also sets up numeric inputs for password and lockout policy
' values, a grid of directory user attributes and a license text box. It holds form-level state
' fields shared with the other partial declarations of this class. Dispose releases the designer
' component container before the base form's own cleanup.
#Region "Imports"

Imports System.Runtime.InteropServices
Imports System.Management
Imports System.Security.Cryptography
Imports System.Security
Imports System.Security.Permissions

#End Region

<Serializable()> _
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<ComClass()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These are text box columns, one per audit policy category. A cell stores whatever text is
    ''' written to it, so values appear as given rather than being checked against a type.
    ''' </summary>
    Friend WithEvents clmAuditLogonEvents As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmAuditAccountManagement As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmAuditObjectAccess As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmAuditPrivilegeUse As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmAuditPolicyChange As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmAuditSystemEvents As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmAuditDSAccess As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmAuditProcessTracking As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' Any code that uses these idle-period columns must use the names exactly as spelled,
    ''' including clm30ilde. Renaming a field means changing every reference to it.
    ''' </summary>
    Friend WithEvents clm90dayidle As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clm30ilde As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmLocalGuest As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmDomainGuest As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmLocalAdmin As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmDomainAdmin As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmAV As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmJava As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmLMHASH As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmLastUser As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmAutoUpdate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmShavlik As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    ''' <summary>
    ''' Users can only enter a value between each control's Minimum and Maximum. The value is read
    ''' as a Decimal, so callers expecting integers must convert it.
    ''' </summary>
    Friend WithEvents polDuration As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents polThreshold As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents polHist As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents polMaxAge As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents polMinAge As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents polMinLen As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    ''' <summary>
    ''' Because the grid is declared WithEvents, handlers declared with Handles attach to whatever
    ''' instance this field holds. Assigning a new grid moves those handlers to it.
    ''' </summary>
    Friend WithEvents DGVadUsers As System.Windows.Forms.DataGridView
    Friend WithEvents txtLicense As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    ''' <summary>
    ''' These columns show one user account per row, one attribute per column.
    ''' </summary>
    Friend WithEvents clmUsername As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmUser As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmCompany As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmStatus As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmAccountExpires As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmAdmin As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmLogonCount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmLastLogin As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmPassChange As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmNoPass As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmNoExpire As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmMemberOf As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DialUp As System.Windows.Forms.DataGridViewTextBoxColumn

    ''' <summary>
    ''' These fields hold form-level state used across this class's partial declarations. Public
    ''' ones can also be read and written from outside the form.
    ''' </summary>
    Private hashString As String
    Private lastStatus As String
    Private compname As String
    Private scriptVersion As String
    Private i As Short
    Private j As Short
    Private spacecount As Short
    Private alphs As Short
    Public updates As String
    Public code As String
    Public license As String
    ''' <summary>
    ''' The elements are typed Object, so member access on them is resolved late, at run time, and
    ''' mistakes appear only when that code executes.
    ''' </summary>
    Private updateLines As Object()
    Private updateFields As Object()
    Public funcPass As String
    Public domain As String
    Private working As Boolean

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)

        ' Child components are released only on an explicit Dispose. During finalization, when
        ' disposing is False, managed objects may already be collected and must not be touched.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs in both cases so the window handle and base form resources are always
        ' released.
        MyBase.Dispose(disposing)
    End Sub
End Class
